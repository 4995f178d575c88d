' Lays out the live status panels of the supervise view for different array types. Each routine
' picks background images for ICStatusPanel1, 2 and 3 and places each panel's eight status lights
' at fixed pixel coordinates. SetForICLive reads the right-hand array's type string to decide
' which panels show a full eight-light layout, an upside-down one, or a seven-light low/mid
' layout. SetForIC168 gives panels 1 and 2 a wider two-column layout. Both routines only move and
' restyle existing controls and create none.
Option Strict On
'=========================================================
' FileName: SupervisePanelIC.vb
' Contains: code to set up a superviseStatus circuit in the mainPanel
'=========================================================
Imports System.Windows.Forms.Timer
Imports System.Drawing
Imports System.Math


Imports RCData.CircuitTypes
Imports BwBase.Exceptions

Partial Public Class SupervisePanelIC
    Inherits System.Windows.Forms.UserControl

    '========================================================================================================================

    '==== UPDATE PARTITIONED DATA ON LIVE SCREEN =============================================================================
    ''' <summary>
    ''' SetForICLive - changed ICLLM and Hybrid layouts
    ''' MARCH2016
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetForICLive(ByRef stick As RCData.IAdjustable)
        ' The flags start as a three-unit layout with panel 2 upside down; only a stick that is
        ' RCData.IIconyx changes them, from RHArray.ArrayTypeStr.
        Dim has16 As Boolean = False '16 channel array
        Dim split2 As Boolean = False 'ICLLM or 16ch H array split 2 units
        Dim revd As Boolean = False 'IC2 is upside down
        Dim has48 As Boolean = True 'Hybrid arrays have 48 channels
        ' For example, a "Hybrid16" string sets split2 and clears has48, "ICLLM8" sets split2 and
        ' leaves has48 True, and a "Hybrid24" string sets has16 only.
        If TypeOf stick Is RCData.IIconyx Then
            has16 = CType(stick, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid24")
            split2 = CType(stick, RCData.IIconyx).RHArray.ArrayTypeStr.Equals("ICLLM8") Or CType(stick, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16")
            has48 = Not CType(stick, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16")
        End If

        ' Panel 1 always gets the full upright layout first, with lights running from 8 at the top
        ' to 1 at the bottom: 8, 7 and 6 sit 18 px apart, 6 to 5 is 28 px, and the rest are 36 px
        ' apart.
        ICStatusPanel1.BackgroundImage = My.Resources.iconyxLive
        Me.IC1StatusLabel.Size = New Size(120, 10)
        Me.IC1Light8.Location = New System.Drawing.Point(84, 24)
        Me.IC1Light7.Location = New System.Drawing.Point(84, 42)
        Me.IC1Light6.Location = New System.Drawing.Point(84, 60)
        Me.IC1Light5.Location = New System.Drawing.Point(84, 88)
        Me.IC1Light4.Location = New System.Drawing.Point(84, 124)
        Me.IC1Light3.Location = New System.Drawing.Point(84, 160)
        Me.IC1Light2.Location = New System.Drawing.Point(84, 196)
        Me.IC1Light1.Location = New System.Drawing.Point(84, 232)
        ' With has48, panel 2 uses the upside-down image, so the order flips: light 1 is at the
        ' top (30) and 8 at the bottom (238), with the 36 px gaps first and the 18 px gaps last,
        ' mirroring panel 1.
        If has48 Then
            ICStatusPanel2.BackgroundImage = My.Resources.iconyxLive_ud
            Me.IC2StatusLabel.Size = New Size(120, 10)
            Me.IC2Light1.Location = New System.Drawing.Point(84, 30)
            Me.IC2Light2.Location = New System.Drawing.Point(84, 66)
            Me.IC2Light3.Location = New System.Drawing.Point(84, 102)
            Me.IC2Light4.Location = New System.Drawing.Point(84, 138)
            Me.IC2Light5.Location = New System.Drawing.Point(84, 174)
            Me.IC2Light6.Location = New System.Drawing.Point(84, 202)
            Me.IC2Light7.Location = New System.Drawing.Point(84, 220)
            Me.IC2Light8.Location = New System.Drawing.Point(84, 238)
        Else
            ' Otherwise panel 2 repeats panel 1's upright coordinates exactly.
            ICStatusPanel2.BackgroundImage = My.Resources.iconyxLive
            Me.IC2StatusLabel.Size = New Size(120, 10)
            Me.IC2Light8.Location = New System.Drawing.Point(84, 24)
            Me.IC2Light7.Location = New System.Drawing.Point(84, 42)
            Me.IC2Light6.Location = New System.Drawing.Point(84, 60)
            Me.IC2Light5.Location = New System.Drawing.Point(84, 88)
            Me.IC2Light4.Location = New System.Drawing.Point(84, 124)
            Me.IC2Light3.Location = New System.Drawing.Point(84, 160)
            Me.IC2Light2.Location = New System.Drawing.Point(84, 196)
            Me.IC2Light1.Location = New System.Drawing.Point(84, 232)
        End If
        ' Exactly one of these branches runs, checked in this order, so a string that sets has16
        ' never gets the split2 layout.
        If has16 Then
            ' In the low/mid layout, light 8 is hidden and lights 7 to 1 are spaced evenly 34 px
            ' apart, from 30 to 234. This method only ever sets Visible to False, never back to
            ' True.
            ICStatusPanel3.BackgroundImage = My.Resources.icLiveLowMid
            Me.IC3StatusLabel.Size = New Size(120, 10)
            Me.IC3Light8.Visible = False
            Me.IC3Light7.Location = New System.Drawing.Point(84, 30)
            Me.IC3Light6.Location = New System.Drawing.Point(84, 64)
            Me.IC3Light5.Location = New System.Drawing.Point(84, 98)
            Me.IC3Light4.Location = New System.Drawing.Point(84, 132)
            Me.IC3Light3.Location = New System.Drawing.Point(84, 166)
            Me.IC3Light2.Location = New System.Drawing.Point(84, 200)
            Me.IC3Light1.Location = New System.Drawing.Point(84, 234)
        ElseIf revd Then
            ICStatusPanel2.BackgroundImage = My.Resources.icLiveLowMid 'swap low and mid
            Me.IC2StatusLabel.Size = New Size(120, 10)
            Me.IC2Light8.Visible = False
            Me.IC2Light7.Location = New System.Drawing.Point(84, 30)
            Me.IC2Light6.Location = New System.Drawing.Point(84, 64)
            Me.IC2Light5.Location = New System.Drawing.Point(84, 98)
            Me.IC2Light4.Location = New System.Drawing.Point(84, 132)
            Me.IC2Light3.Location = New System.Drawing.Point(84, 166)
            Me.IC2Light2.Location = New System.Drawing.Point(84, 200)
            Me.IC2Light1.Location = New System.Drawing.Point(84, 234)
        ElseIf split2 Then
            ' This overwrites the upright panel 1 layout set above, which is why panel 1 is drawn
            ' first; panel 3 is left as it was. For "ICLLM8" this gives a low/mid panel 1 and an
            ' upside-down panel 2.
            ICStatusPanel1.BackgroundImage = My.Resources.icLiveLowMid
            Me.IC1StatusLabel.Size = New Size(120, 10)
            Me.IC1Light8.Visible = False
            Me.IC1Light7.Location = New System.Drawing.Point(84, 30)
            Me.IC1Light6.Location = New System.Drawing.Point(84, 64)
            Me.IC1Light5.Location = New System.Drawing.Point(84, 98)
            Me.IC1Light4.Location = New System.Drawing.Point(84, 132)
            Me.IC1Light3.Location = New System.Drawing.Point(84, 166)
            Me.IC1Light2.Location = New System.Drawing.Point(84, 200)
            Me.IC1Light1.Location = New System.Drawing.Point(84, 234)
        Else
            ' By default panel 3 takes the full upright eight-light layout, with the same
            ' coordinates as panel 1.
            ICStatusPanel3.BackgroundImage = My.Resources.iconyxLive
            Me.IC3StatusLabel.Size = New Size(120, 10)
            Me.IC3Light8.Location = New System.Drawing.Point(84, 24)
            Me.IC3Light7.Location = New System.Drawing.Point(84, 42)
            Me.IC3Light6.Location = New System.Drawing.Point(84, 60)
            Me.IC3Light5.Location = New System.Drawing.Point(84, 88)
            Me.IC3Light4.Location = New System.Drawing.Point(84, 124)
            Me.IC3Light3.Location = New System.Drawing.Point(84, 160)
            Me.IC3Light2.Location = New System.Drawing.Point(84, 196)
            Me.IC3Light1.Location = New System.Drawing.Point(84, 232)
        End If
        ' The high test tone is enabled in every case, once the layout is settled.
        TestToneHigh.Enabled = True
    End Sub

    '==== UPDATE PARTITIONED DATA ON LIVE SCREEN =============================================================================
    Private Sub SetForIC168(ByRef stick As RCData.IAdjustable)
        ' Both panels get the 16-8 image and are widened to its width while keeping their height;
        ' panel 3 is not touched here.
        ICStatusPanel1.BackgroundImage = My.Resources.iconyx16_8R
        ICStatusPanel1.Size = New Size(My.Resources.iconyx16_8R.Size.Width, ICStatusPanel1.Size.Height)
        Me.IC1StatusLabel.Size = New Size(174, 10)
        ' The lights form two columns of four: lights 1 to 4 at x 78 and 5 to 8 at x 153. Each
        ' column runs bottom to top at 208, 155, 102 and 49 (53 px apart), so light 1 sits below
        ' light 4 and light 5 below light 8.
        Me.IC1Light4.Location = New System.Drawing.Point(78, 49)
        Me.IC1Light3.Location = New System.Drawing.Point(78, 102)
        Me.IC1Light2.Location = New System.Drawing.Point(78, 155)
        Me.IC1Light1.Location = New System.Drawing.Point(78, 208)
        Me.IC1Light8.Location = New System.Drawing.Point(153, 49)
        Me.IC1Light7.Location = New System.Drawing.Point(153, 102)
        Me.IC1Light6.Location = New System.Drawing.Point(153, 155)
        Me.IC1Light5.Location = New System.Drawing.Point(153, 208)
        ' The temperature readout, its degree label and the test button are moved to fit the wider
        ' panel, as is the status label widened from 120 to 174 above.
        Me.ICTemperature1.Location = New System.Drawing.Point(148, 250)
        Me.LabelTempDegIC1.Location = New System.Drawing.Point(167, 250)
        Me.TestIC1Button.Location = New System.Drawing.Point(63, 258)

        ' Panel 2 repeats panel 1's coordinates exactly; there is no upside-down variant in this
        ' layout.
        ICStatusPanel2.BackgroundImage = My.Resources.iconyx16_8R
        ICStatusPanel2.Size = New Size(My.Resources.iconyx16_8R.Size.Width, ICStatusPanel2.Size.Height)
        Me.IC2StatusLabel.Size = New Size(174, 10)
        Me.IC2Light4.Location = New System.Drawing.Point(78, 49)
        Me.IC2Light3.Location = New System.Drawing.Point(78, 102)
        Me.IC2Light2.Location = New System.Drawing.Point(78, 155)
        Me.IC2Light1.Location = New System.Drawing.Point(78, 208)
        Me.IC2Light8.Location = New System.Drawing.Point(153, 49)
        Me.IC2Light7.Location = New System.Drawing.Point(153, 102)
        Me.IC2Light6.Location = New System.Drawing.Point(153, 155)
        Me.IC2Light5.Location = New System.Drawing.Point(153, 208)
        Me.ICTemperature2.Location = New System.Drawing.Point(148, 250)
        Me.LabelTempDegIC2.Location = New System.Drawing.Point(167, 250)
        Me.TestIC2Button.Location = New System.Drawing.Point(63, 258)

    End Sub

End Class
