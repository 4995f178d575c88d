' Rearranges the supervision control's twelve IC status panels into the squared layout. Each panel
' gets the icsquaredR background image, a 125 by 140 size, and fixed positions for its test and
' LED buttons, temperature readout, error label, DIP control and eight transparent light labels.
' The single method works on child controls already on the user control and applies identical
' coordinates to every panel, so all twelve look the same afterwards. It then attaches HF/LF
' tooltips to the lights of panels 1 through 6, finding each light by building its name from the
' panel index. Layout is suspended for the whole run and the control is repainted at the end.
Option Strict On
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DALROTO.HardwareMate
Partial Public Class SupervisePanelIC
    Inherits System.Windows.Forms.UserControl

#Region "Fields & Properties"
#Region "Fields"

#End Region
#End Region

#Region "Methods"
#Region "#900 Set Up for Squared Cabling"

    ''' <summary>
    ''' Applies the squared layout to all twelve IC panels and gives the first six panels' lights
    ''' numbered tooltips. The light labels are children of their ICStatusPanel, as the tooltip loop
    ''' finds them through p.Controls, so their points are relative to the panel's top-left corner.
    ''' Swapping in artwork with a different geometry means moving these points together with the
    ''' image.
    ''' </summary>
    Private Sub SetForICSquared(ByRef stick As RCData.IAdjustable)
        ' Suspending layout stops the control from re-running its layout logic after each of the
        ' many Location and Size assignments below. It must stay paired with the ResumeLayout at
        ' the end of the method, or the pending layout stays deferred.
        Me.SuspendLayout()

        ' This is the panel 1 block, and blocks 2 to 12 repeat it with the same numbers. A layout
        ' change has to be copied into all twelve blocks to keep the panels identical.
        Me.ICStatusPanel1.BackgroundImage = My.Resources.icsquaredR
        ' The 125 by 140 size frames the squared image, and every child point below falls inside
        ' it. For example, the lowest control starts at y 113 on the 140-pixel-high panel.
        Me.ICStatusPanel1.Size = New Size(125, 140)
        ' The bottom row holds the LED toggle at the left edge (x 6) and the test button at x 35.
        ' The temperature value sits at x 94 with its degree label 19 pixels to its right at x
        ' 113, so the unit follows the number.
        Me.TestIC1Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC1.Location = New Point(6, 101)
        Me.ICTemperature1.Location = New Point(94, 105)
        Me.LabelTempDegIC1.Location = New Point(113, 105)
        Me.IC1ErrorLabel.Location = New Point(3, 40)
        ' The eight lights form three columns. Light8, Light5, Light4 and Light1 stack down the
        ' middle at x 52 in 16-pixel steps (y 33, 49, 65, 81). Light7 and Light3 sit on the right
        ' at x 80, and Light6 and Light2 on the left at x 21. A transparent BackColor lets the
        ' panel's background image show behind each light instead of the label's own fill.
        Me.IC1Light8.Location = New Point(52, 33) : IC1Light8.BackColor = Color.Transparent
        Me.IC1Light7.Location = New Point(80, 41) : IC1Light7.BackColor = Color.Transparent
        Me.IC1Light6.Location = New Point(21, 42) : IC1Light6.BackColor = Color.Transparent
        Me.IC1Light5.Location = New Point(52, 49) : IC1Light5.BackColor = Color.Transparent
        Me.IC1Light4.Location = New Point(52, 65) : IC1Light4.BackColor = Color.Transparent
        Me.IC1Light3.Location = New Point(80, 73) : IC1Light3.BackColor = Color.Transparent
        Me.IC1Light2.Location = New Point(21, 75) : IC1Light2.BackColor = Color.Transparent
        Me.IC1Light1.Location = New Point(52, 81) : IC1Light1.BackColor = Color.Transparent
        ' The DIP control takes the top-left corner, above the error label at y 40.
        Me.Dip1.Location = New Point(3, 3)

        ' Same layout as panel 1, applied to panel 2.
        Me.ICStatusPanel2.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel2.Size = New Size(125, 140)
        Me.TestIC2Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC2.Location = New Point(6, 101)
        Me.ICTemperature2.Location = New Point(94, 105)
        Me.LabelTempDegIC2.Location = New Point(113, 105)
        Me.IC2ErrorLabel.Location = New Point(3, 40)
        Me.IC2Light8.Location = New Point(52, 33) : IC2Light8.BackColor = Color.Transparent
        Me.IC2Light7.Location = New Point(80, 41) : IC2Light7.BackColor = Color.Transparent
        Me.IC2Light6.Location = New Point(21, 42) : IC2Light6.BackColor = Color.Transparent
        Me.IC2Light5.Location = New Point(52, 49) : IC2Light5.BackColor = Color.Transparent
        Me.IC2Light4.Location = New Point(52, 65) : IC2Light4.BackColor = Color.Transparent
        Me.IC2Light3.Location = New Point(80, 73) : IC2Light3.BackColor = Color.Transparent
        Me.IC2Light2.Location = New Point(21, 75) : IC2Light2.BackColor = Color.Transparent
        Me.IC2Light1.Location = New Point(52, 81) : IC2Light1.BackColor = Color.Transparent
        Me.Dip2.Location = New Point(3, 3)

        Me.ICStatusPanel3.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel3.Size = New Size(125, 140)
        Me.TestIC3Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC3.Location = New Point(6, 101)
        Me.ICTemperature3.Location = New Point(94, 105)
        Me.LabelTempDegIC3.Location = New Point(113, 105)
        Me.IC3ErrorLabel.Location = New Point(3, 40)
        Me.IC3Light8.Location = New Point(52, 33) : IC3Light8.BackColor = Color.Transparent
        Me.IC3Light7.Location = New Point(80, 41) : IC3Light7.BackColor = Color.Transparent
        Me.IC3Light6.Location = New Point(21, 42) : IC3Light6.BackColor = Color.Transparent
        Me.IC3Light5.Location = New Point(52, 49) : IC3Light5.BackColor = Color.Transparent
        Me.IC3Light4.Location = New Point(52, 65) : IC3Light4.BackColor = Color.Transparent
        Me.IC3Light3.Location = New Point(80, 73) : IC3Light3.BackColor = Color.Transparent
        Me.IC3Light2.Location = New Point(21, 75) : IC3Light2.BackColor = Color.Transparent
        Me.IC3Light1.Location = New Point(52, 81) : IC3Light1.BackColor = Color.Transparent
        Me.Dip3.Location = New Point(3, 3)

        Me.ICStatusPanel4.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel4.Size = New Size(125, 140)
        Me.TestIC4Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC4.Location = New Point(6, 101)
        Me.ICTemperature4.Location = New Point(94, 105)
        Me.LabelTempDegIC4.Location = New Point(113, 105)
        Me.IC4ErrorLabel.Location = New Point(3, 40)
        Me.IC4Light8.Location = New Point(52, 33) : IC4Light8.BackColor = Color.Transparent
        Me.IC4Light7.Location = New Point(80, 41) : IC4Light7.BackColor = Color.Transparent
        Me.IC4Light6.Location = New Point(21, 42) : IC4Light6.BackColor = Color.Transparent
        Me.IC4Light5.Location = New Point(52, 49) : IC4Light5.BackColor = Color.Transparent
        Me.IC4Light4.Location = New Point(52, 65) : IC4Light4.BackColor = Color.Transparent
        Me.IC4Light3.Location = New Point(80, 73) : IC4Light3.BackColor = Color.Transparent
        Me.IC4Light2.Location = New Point(21, 75) : IC4Light2.BackColor = Color.Transparent
        Me.IC4Light1.Location = New Point(52, 81) : IC4Light1.BackColor = Color.Transparent
        Me.Dip4.Location = New Point(3, 3)

        Me.ICStatusPanel5.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel5.Size = New Size(125, 140)
        Me.TestIC5Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC5.Location = New Point(6, 101)
        Me.ICTemperature5.Location = New Point(94, 105)
        Me.LabelTempDegIC5.Location = New Point(113, 105)
        Me.IC5ErrorLabel.Location = New Point(3, 40)
        Me.IC5Light8.Location = New Point(52, 33) : IC5Light8.BackColor = Color.Transparent
        Me.IC5Light7.Location = New Point(80, 41) : IC5Light7.BackColor = Color.Transparent
        Me.IC5Light6.Location = New Point(21, 42) : IC5Light6.BackColor = Color.Transparent
        Me.IC5Light5.Location = New Point(52, 49) : IC5Light5.BackColor = Color.Transparent
        Me.IC5Light4.Location = New Point(52, 65) : IC5Light4.BackColor = Color.Transparent
        Me.IC5Light3.Location = New Point(80, 73) : IC5Light3.BackColor = Color.Transparent
        Me.IC5Light2.Location = New Point(21, 75) : IC5Light2.BackColor = Color.Transparent
        Me.IC5Light1.Location = New Point(52, 81) : IC5Light1.BackColor = Color.Transparent
        Me.Dip5.Location = New Point(3, 3)

        Me.ICStatusPanel6.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel6.Size = New Size(125, 140)
        Me.TestIC6Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC6.Location = New Point(6, 101)
        Me.ICTemperature6.Location = New Point(94, 105)
        Me.LabelTempDegIC6.Location = New Point(113, 105)
        Me.IC6ErrorLabel.Location = New Point(3, 40)
        Me.IC6Light8.Location = New Point(52, 33) : IC6Light8.BackColor = Color.Transparent
        Me.IC6Light7.Location = New Point(80, 41) : IC6Light7.BackColor = Color.Transparent
        Me.IC6Light6.Location = New Point(21, 42) : IC6Light6.BackColor = Color.Transparent
        Me.IC6Light5.Location = New Point(52, 49) : IC6Light5.BackColor = Color.Transparent
        Me.IC6Light4.Location = New Point(52, 65) : IC6Light4.BackColor = Color.Transparent
        Me.IC6Light3.Location = New Point(80, 73) : IC6Light3.BackColor = Color.Transparent
        Me.IC6Light2.Location = New Point(21, 75) : IC6Light2.BackColor = Color.Transparent
        Me.IC6Light1.Location = New Point(52, 81) : IC6Light1.BackColor = Color.Transparent
        Me.Dip6.Location = New Point(3, 3)

        Me.ICStatusPanel7.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel7.Size = New Size(125, 140)
        Me.TestIC7Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC7.Location = New Point(6, 101)
        Me.ICTemperature7.Location = New Point(94, 105)
        Me.LabelTempDegIC7.Location = New Point(113, 105)
        Me.IC7ErrorLabel.Location = New Point(3, 40)
        Me.IC7Light8.Location = New Point(52, 33) : IC7Light8.BackColor = Color.Transparent
        Me.IC7Light7.Location = New Point(80, 41) : IC7Light7.BackColor = Color.Transparent
        Me.IC7Light6.Location = New Point(21, 42) : IC7Light6.BackColor = Color.Transparent
        Me.IC7Light5.Location = New Point(52, 49) : IC7Light5.BackColor = Color.Transparent
        Me.IC7Light4.Location = New Point(52, 65) : IC7Light4.BackColor = Color.Transparent
        Me.IC7Light3.Location = New Point(80, 73) : IC7Light3.BackColor = Color.Transparent
        Me.IC7Light2.Location = New Point(21, 75) : IC7Light2.BackColor = Color.Transparent
        Me.IC7Light1.Location = New Point(52, 81) : IC7Light1.BackColor = Color.Transparent
        Me.Dip7.Location = New Point(3, 3)

        Me.ICStatusPanel8.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel8.Size = New Size(125, 140)
        Me.TestIC8Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC8.Location = New Point(6, 101)
        Me.ICTemperature8.Location = New Point(94, 105)
        Me.LabelTempDegIC8.Location = New Point(113, 105)
        Me.IC8ErrorLabel.Location = New Point(3, 40)
        Me.IC8Light8.Location = New Point(52, 33) : IC8Light8.BackColor = Color.Transparent
        Me.IC8Light7.Location = New Point(80, 41) : IC8Light7.BackColor = Color.Transparent
        Me.IC8Light6.Location = New Point(21, 42) : IC8Light6.BackColor = Color.Transparent
        Me.IC8Light5.Location = New Point(52, 49) : IC8Light5.BackColor = Color.Transparent
        Me.IC8Light4.Location = New Point(52, 65) : IC8Light4.BackColor = Color.Transparent
        Me.IC8Light3.Location = New Point(80, 73) : IC8Light3.BackColor = Color.Transparent
        Me.IC8Light2.Location = New Point(21, 75) : IC8Light2.BackColor = Color.Transparent
        Me.IC8Light1.Location = New Point(52, 81) : IC8Light1.BackColor = Color.Transparent
        Me.Dip8.Location = New Point(3, 3)

        Me.ICStatusPanel9.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel9.Size = New Size(125, 140)
        Me.TestIC9Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC9.Location = New Point(6, 101)
        Me.ICTemperature9.Location = New Point(94, 105)
        Me.LabelTempDegIC9.Location = New Point(113, 105)
        Me.IC9ErrorLabel.Location = New Point(3, 40)
        Me.IC9Light8.Location = New Point(52, 33) : IC9Light8.BackColor = Color.Transparent
        Me.IC9Light7.Location = New Point(80, 41) : IC9Light7.BackColor = Color.Transparent
        Me.IC9Light6.Location = New Point(21, 42) : IC9Light6.BackColor = Color.Transparent
        Me.IC9Light5.Location = New Point(52, 49) : IC9Light5.BackColor = Color.Transparent
        Me.IC9Light4.Location = New Point(52, 65) : IC9Light4.BackColor = Color.Transparent
        Me.IC9Light3.Location = New Point(80, 73) : IC9Light3.BackColor = Color.Transparent
        Me.IC9Light2.Location = New Point(21, 75) : IC9Light2.BackColor = Color.Transparent
        Me.IC9Light1.Location = New Point(52, 81) : IC9Light1.BackColor = Color.Transparent
        Me.Dip9.Location = New Point(3, 3)

        Me.ICStatusPanel10.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel10.Size = New Size(125, 140)
        Me.TestIC10Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC10.Location = New Point(6, 101)
        Me.ICTemperature10.Location = New Point(94, 105)
        Me.LabelTempDegIC10.Location = New Point(113, 105)
        Me.IC10ErrorLabel.Location = New Point(3, 40)
        Me.IC10Light8.Location = New Point(52, 33) : IC10Light8.BackColor = Color.Transparent
        Me.IC10Light7.Location = New Point(80, 41) : IC10Light7.BackColor = Color.Transparent
        Me.IC10Light6.Location = New Point(21, 42) : IC10Light6.BackColor = Color.Transparent
        Me.IC10Light5.Location = New Point(52, 49) : IC10Light5.BackColor = Color.Transparent
        Me.IC10Light4.Location = New Point(52, 65) : IC10Light4.BackColor = Color.Transparent
        Me.IC10Light3.Location = New Point(80, 73) : IC10Light3.BackColor = Color.Transparent
        Me.IC10Light2.Location = New Point(21, 75) : IC10Light2.BackColor = Color.Transparent
        Me.IC10Light1.Location = New Point(52, 81) : IC10Light1.BackColor = Color.Transparent
        Me.Dip10.Location = New Point(3, 3)

        Me.ICStatusPanel11.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel11.Size = New Size(125, 140)
        Me.TestIC11Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC11.Location = New Point(6, 101)
        Me.ICTemperature11.Location = New Point(94, 105)
        Me.LabelTempDegIC11.Location = New Point(113, 105)
        Me.IC11ErrorLabel.Location = New Point(3, 40)
        Me.IC11Light8.Location = New Point(52, 33) : IC11Light8.BackColor = Color.Transparent
        Me.IC11Light7.Location = New Point(80, 41) : IC11Light7.BackColor = Color.Transparent
        Me.IC11Light6.Location = New Point(21, 42) : IC11Light6.BackColor = Color.Transparent
        Me.IC11Light5.Location = New Point(52, 49) : IC11Light5.BackColor = Color.Transparent
        Me.IC11Light4.Location = New Point(52, 65) : IC11Light4.BackColor = Color.Transparent
        Me.IC11Light3.Location = New Point(80, 73) : IC11Light3.BackColor = Color.Transparent
        Me.IC11Light2.Location = New Point(21, 75) : IC11Light2.BackColor = Color.Transparent
        Me.IC11Light1.Location = New Point(52, 81) : IC11Light1.BackColor = Color.Transparent
        Me.Dip11.Location = New Point(3, 3)

        Me.ICStatusPanel12.BackgroundImage = My.Resources.icsquaredR
        Me.ICStatusPanel12.Size = New Size(125, 140)
        Me.TestIC12Button.Location = New Point(35, 113)
        Me.ToggleLEDButtonIC12.Location = New Point(6, 101)
        Me.ICTemperature12.Location = New Point(94, 105)
        Me.LabelTempDegIC12.Location = New Point(113, 105)
        Me.IC12ErrorLabel.Location = New Point(3, 40)
        Me.IC12Light8.Location = New Point(52, 33) : IC12Light8.BackColor = Color.Transparent
        Me.IC12Light7.Location = New Point(80, 41) : IC12Light7.BackColor = Color.Transparent
        Me.IC12Light6.Location = New Point(21, 42) : IC12Light6.BackColor = Color.Transparent
        Me.IC12Light5.Location = New Point(52, 49) : IC12Light5.BackColor = Color.Transparent
        Me.IC12Light4.Location = New Point(52, 65) : IC12Light4.BackColor = Color.Transparent
        Me.IC12Light3.Location = New Point(80, 73) : IC12Light3.BackColor = Color.Transparent
        Me.IC12Light2.Location = New Point(21, 75) : IC12Light2.BackColor = Color.Transparent
        Me.IC12Light1.Location = New Point(52, 81) : IC12Light1.BackColor = Color.Transparent
        Me.Dip12.Location = New Point(3, 3)

        ' One ToolTip component serves every light labelled below. It is created with its own
        ' Container rather than added to this control's components.
        Dim tips As New System.Windows.Forms.ToolTip(New System.ComponentModel.Container())
        Dim IcIdx As Integer
        Dim p As Panel
        ' Only panels 1 through 6 are given tooltips here. Panels 7 to 12 receive the layout above
        ' but no labels from this loop.
        For IcIdx = 1 To 6
            ' The panel is looked up by name among this control's direct children, and
            ' ControlCollection's string indexer returns Nothing when no child has that name.
            ' Option Strict On demands the explicit DirectCast from Control to Panel, which throws
            ' InvalidCastException if the named control exists but is not a Panel.
            p = DirectCast(Me.Controls("ICStatusPanel" & IcIdx.ToString), Panel)
            ' A panel not found under its expected name is skipped, so its lights get no tooltips
            ' and the loop moves on to the next index.
            If Not p Is Nothing Then
                ' Each IC covers four consecutive numbers starting at (IcIdx - 1) * 4 + 1, and
                ' each number has one HF and one LF light. For IcIdx = 3 the base is 8, so Light1
                ' reads HF 9, Light2 LF 9, Light3 LF 10, Light4 HF 10, and so on up to Light8 as
                ' HF 12.
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light1"), Label), "HF " & ((IcIdx - 1) * 4 + 1).ToString)
                ' Light2 shares its number with Light1. By the positions above, the HF light is in
                ' the middle column at (52, 81) and its LF partner is on the left at (21, 75).
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light2"), Label), "LF " & ((IcIdx - 1) * 4 + 1).ToString)


                ' The second number of this IC pairs LF on the right at (80, 73) with HF in the
                ' middle at (52, 65). Here the LF light has the lower light index, the reverse of
                ' the Light1/Light2 pair.
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light3"), Label), "LF " & ((IcIdx - 1) * 4 + 2).ToString)
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light4"), Label), "HF " & ((IcIdx - 1) * 4 + 2).ToString)

                ' The third number pairs the middle Light5 at (52, 49) with the left Light6 at
                ' (21, 42). Going up the panel, the LF light alternates between the left and right
                ' columns.
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light5"), Label), "HF " & ((IcIdx - 1) * 4 + 3).ToString)
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light6"), Label), "LF " & ((IcIdx - 1) * 4 + 3).ToString)

                ' The fourth number takes the top pair: LF on the right at (80, 41) and HF at the
                ' top of the middle column at (52, 33). For IcIdx = 6 this gives 24, the highest
                ' number the loop assigns.
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light7"), Label), "LF " & ((IcIdx - 1) * 4 + 4).ToString)
                tips.SetToolTip(DirectCast(p.Controls("IC" & IcIdx.ToString & "Light8"), Label), "HF " & ((IcIdx - 1) * 4 + 4).ToString)
            End If
        Next

        ' TestToneHigh is enabled as part of switching to this layout. It lies outside the
        ' per-panel blocks and is set once.
        TestToneHigh.Enabled = True
        ' This resumes the layout deferred by SuspendLayout and performs it immediately, so the
        ' panels are laid out once with their final sizes and positions.
        Me.ResumeLayout()
        ' Refresh invalidates and immediately repaints the control and its children. The new
        ' background images and transparent lights then show without waiting for the next paint
        ' cycle.
        Me.Refresh()

    End Sub
#End Region
#End Region

End Class
