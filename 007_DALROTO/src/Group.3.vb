Option Strict Off
Option Explicit On

Imports BWLib
Imports RCData

Partial Public Class Group
    Inherits SystemGroupItem

    Public Event WidgetNameChanged As WidgetNameChangedEventHandler
    Public Event ItemMoving As ItemMovingEventHandler

    'Update all of the mute widgets to match our internal state... called when blink (and maybe other commands) come back
    Friend Sub UpdateMuteLEDs()
        Dim amImode As Boolean

        'update our LEDS:

        'do individual amp mute LEDs & Group mute
        amImode = True
        ' amImode stays True only if all three mutes are on, and the MUTE ALL and small mute
        ' images follow from it.
        If myGroup.Mute(0) Then

            BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_on1

        Else

            If BigPanel.Mute1Button.Enabled Then
                BigPanel.Mute1Button.BackgroundImage = My.Resources.mute_off1

            End If

            amImode = False

        End If

        If myGroup.Mute(1) Then

            BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_on1
        Else

            BigPanel.Mute2Button.BackgroundImage = My.Resources.mute_off1
            amImode = False

        End If

        If myGroup.Mute(2) Then

            BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_on1
        Else

            BigPanel.Mute3Button.BackgroundImage = My.Resources.mute_off1
            amImode = False

        End If


        If amImode Then
            If BigPanel.MuteallButton.Enabled Then
            End If
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_on
            BigPanel.MuteallButton.ForeColor = Color.Red
            ' While the small mute button is disabled, its busy variant is shown instead.
            If TinyPanel.MuteButton.Enabled Then
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on
            Else
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_on_busy
            End If

        Else
            BigPanel.MuteallButton.BackgroundImage = My.Resources.mute_all_off
            BigPanel.MuteallButton.ForeColor = Color.White
            If TinyPanel.MuteButton.Enabled Then
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off
            Else
                TinyPanel.MuteButton.BackgroundImage = My.Resources.small_mute_off_busy
            End If

        End If

        'Now, enable or disable the MUTE ALL Buttons as appropriate
        Dim g As SystemGroupCustomContainerControl = CType(TopLevelControl, SpeakerNetForm).SystemGrouping

        'all kids
        amImode = True
        ' MUTE ALL is enabled only when every enabled member widget has its own mute button
        ' enabled. Members with no widget, or with a disabled one, do not count, so an empty
        ' group leaves it enabled.
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then 'ITEM is an amp: look up its widget to determine LED states
                Dim ThisAmp As IAmp
                Dim ThisAmpForm As Amp
                ThisAmp = myGroup.Item(i)
                ThisAmpForm = CType(g.Controls.Item(ThisAmp.Name), Amp)
                If Not ThisAmpForm Is Nothing Then
                    If ThisAmpForm.Enabled Then
                        amImode = amImode And ThisAmpForm.TinyPanel.MuteButton.Enabled
                    End If
                End If

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                'if the kid is a group, check its widget too
                Dim ThisGroup As IGroup
                Dim ThisGroupForm As Group
                ThisGroup = myGroup.Item(i)
                ThisGroupForm = CType(g.Controls.Item(ThisGroup.Name), Group)
                If Not ThisGroupForm Is Nothing Then
                    If ThisGroupForm.Enabled Then
                        amImode = amImode And ThisGroupForm.TinyPanel.MuteButton.Enabled
                    End If
                End If
            End If
        Next
        ' Assigned only when the state actually changes.
        If Not BigPanel.MuteallButton.Enabled = amImode Then
            BigPanel.MuteallButton.Enabled = amImode
        End If
        If Not TinyPanel.MuteButton.Enabled = amImode Then
            TinyPanel.MuteButton.Enabled = amImode
        End If

    End Sub

    'Function to expand EVERYTHING in the Group (all sub buttons and groups opened at once)

    Public Sub ExpandAll()
        Dim I As Integer
        Dim ThisItem As SystemGroupItem

        'now expand us open!
        _GroupOpen = True
        ' The image is replaced only when BitMapEquals reports a difference.
        If BitMapEquals(TinyPanel.SignalPresentButton.BackgroundImage, My.Resources.group_expand) Then
        Else
            TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.group_expand
        End If
        ' This level is opened before recursing. Each child's own PopButton_Click then
        ' restacks its open ancestors below the top-level group, so the final layout covers
        ' the expanded tree.
        PopButton_Click(True)

        'now, go through each item, and, if it is a group, repeat
        For I = 0 To myGroup.ObjectCount - 1


            ThisItem = Parent.Controls.Item(myGroup.Item(I).Name)

            If TypeOf (ThisItem) Is Group Then
                CType(ThisItem, Group).ExpandAll()
            End If
        Next I


    End Sub


    Private Sub PopButton_Click(ByVal Expanded As Boolean) Handles TinyPanel.PopButtonClick
        'We pop outside our or inside us
        Dim OurKid As SystemGroupItem
        Dim NewX, NewY As Integer, parentGroup As IGroup

        If Expanded Then

            NewX = Left + 22
            NewY = Top + Height

            'Everything in the group  needs to become visible, so do it.
            _GroupOpen = True
            ShiftKids()

        Else
            'collapse all kids, and tell any kid groups to collapse as well.
            'Everything in the group  needs to disappear, so do it.
            _GroupOpen = False
            For i As Integer = 0 To myGroup.ObjectCount - 1
                ' Open child groups are collapsed first, so their own kids are hidden too
                ' before the child itself is hidden.
                OurKid = CType(Me.Parent.Controls.Item(myGroup.Item(i).Name), SystemGroupItem)
                If TypeOf OurKid Is Group AndAlso CType(OurKid, Group).GroupOpen Then
                    CType(OurKid, Group).TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.group_collapse
                    CType(OurKid, Group).PopButton_Click(False)
                End If
                OurKid.Visible = False
            Next
        End If

        'now, adjust our kids widget location...then see if our parent groups need to be shifted because we popped
        'first our parent
        parentGroup = myGroup.Parent

        ' This needs myGroup.Parent to be set. The loop stops at the group that has no parent,
        ' so the top-level group's widget is never restacked here. Every open ancestor below
        ' it restacks its kids, because our height has just changed.
        While Not parentGroup.Parent Is Nothing
            OurKid = CType(Me.Parent.Controls.Item(parentGroup.Name), SystemGroupItem)
            ' call their kid-shifter IF they popped out too...

            If CType(OurKid, Group).GroupOpen Then
                CType(OurKid, Group).ShiftKids()
            End If

            ' go on up the chain.
            parentGroup = parentGroup.Parent
        End While

        'ensure that the canvas is visible

        DirectCast(Parent, SystemGroupCustomContainerControl).CNCanvas.Visible = Expanded
        DirectCast(Parent, SystemGroupCustomContainerControl).showCanvas = Expanded
        DirectCast(Parent, SystemGroupCustomContainerControl).RedrawCanvas()
    End Sub

    Private Sub infoPanel_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TinyPanel.MouseDown, BigPanel.MouseDown
        BringToFront()
        If e.Button = System.Windows.Forms.MouseButtons.Left Or e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' MousePosition is in screen coordinates, so the deltas do not depend on which
            ' panel raised the event.
            mousePosn1 = MousePosition

            dragging = True
            ' Change widget selection
            If Not Selected Then
                SetSelected()
            ElseIf My.Computer.Keyboard.CtrlKeyDown Then
                SetDeselected()
            End If
        End If
    End Sub
    Private Sub infoPanel_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles TinyPanel.MouseMove, BigPanel.MouseMove
        Dim MovingAllowed As Boolean = False
        'let us only drag if we are in control mode, and we are inside the speaker system or the all loudspeakers group
        If DirectCast(Me.myGroup, IGroup).Parent Is Nothing Then
            ' Dragging is allowed only when the parent group is named exactly "Speaker System"
            ' or "All Loudspeakers". If this group has no parent, its own name is tested
            ' instead.
            MovingAllowed = ((DirectCast(Me.myGroup, IGroup).Name = "Speaker System") Or (DirectCast(Me.myGroup, IGroup).Name = "All Loudspeakers"))
        Else
            MovingAllowed = ((DirectCast(DirectCast(Me.myGroup, IGroup).Parent, IGroup).Name = "Speaker System") Or (DirectCast(DirectCast(Me.myGroup, IGroup).Parent, IGroup).Name = "All Loudspeakers"))
        End If
        If (e.Button = System.Windows.Forms.MouseButtons.Left And MovingAllowed) Then
            dragging = True

            Dim posndelta As Point
            ' The delta is taken since the last event and the reference is then reset, so each
            ' ItemMoving carries only the step. Moving from (100, 200) to (105, 190) sends (5,
            ' -10).
            posndelta = MousePosition - CType(mousePosn1, Size)
            mousePosn1 = MousePosition
            RaiseEvent ItemMoving(posndelta)
        End If
    End Sub


    Friend Function ShiftKids() As Integer

        'Once the (this) Group item has been moved, all the Group items that are not real groups must move to
        'where we are now, and/or our children need to move back into the object if they were popped out...

        Dim X As Integer, Y As Integer, OurKid As SystemGroupItem
        ' Kids are indented 22 pixels and stacked from our bottom edge. With Left 40, Top 100
        ' and Height 30, the first kid goes to (62, 130); if that kid is 25 high, the next
        ' goes to (62, 155).
        X = Left + 22
        Y = Top + Height
        'recursively, go though and show/hide kids, moving them if appropriate

        If GroupOpen Then
            For i As Integer = 0 To myGroup.ObjectCount - 1
                OurKid = CType(Me.Parent.Controls.Item(myGroup.Item(i).Name), SystemGroupItem)
                OurKid.Left = X
                OurKid.Top = Y
                OurKid.BackColor = Me.BackColor
                OurKid.Visible = True
                OurKid.BringToFront()

                If TypeOf OurKid Is Group Then
                    ' A closed child group returns its own Top + Height, so it takes up just
                    ' its own height. An open one returns the bottom of its whole laid-out
                    ' subtree, and the next sibling starts there.
                    Y = CType(OurKid, Group).ShiftKids()

                Else
                    Y = Y + OurKid.Height
                End If
            Next
        End If
        ' Returns the Y just below everything laid out under this group. When the group is
        ' closed this is simply Top + Height, and the kids are not touched.
        Return Y

    End Function

    Private Sub infopanel_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If dragging Then
            dragging = False
        End If
    End Sub

    Private Sub Location_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        'tell the model about our new position
        'stick location into 'myGroup'

        If Not Object.Equals(Me.Parent, Nothing) Then
            Dim parentTranslation As Point
            ' The parent must be a ScrollableControl, or this cast throws.
            parentTranslation = CType(Me.Parent, ScrollableControl).AutoScrollPosition
            ' AutoScrollPosition is zero or negative while the container is scrolled, so
            ' subtracting it stores the unscrolled position. Location (50, 40) with
            ' AutoScrollPosition (0, -120) gives FormLocation (50, 160).
            myGroup.FormLocation = Location - CType(parentTranslation, System.Drawing.Size)  'translate 
        Else
            myGroup.FormLocation = Location
        End If

    End Sub
    Public Overrides Sub ViewModeChanged(ByVal ModeName As String)
        ' Any other mode name leaves the state unchanged.
        Select Case ModeName
            Case "Control", "Monitor"
                _InRouting = False
                If AmTiny Then SetForTiny() Else SetForSmall()
                openingTab = 1

            Case "Connect"
                _InRouting = True
                If AmTiny Then SetForTiny() Else SetForSmall()
                openingTab = 0
        End Select

    End Sub
    Private Sub SizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BigPanel.SizeButtonClick
        Dim thisItem As SystemGroupItem
        'resize us...we've already made the routing speaker...


        If AmTiny Then
            SetForTiny()
        Else
            SetForSmall()
        End If

        ' Our height has changed, so every open ancestor below the top-level group restacks
        ' its kids.
        If myGroup.Parent IsNot Nothing Then 'there are parents


            Dim ParentGroup As IGroup
            ParentGroup = myGroup.Parent
            While ParentGroup.Parent IsNot Nothing
                thisItem = Parent.Controls.Item(ParentGroup.Name)

                If CType(thisItem, Group).GroupOpen Then
                    CType(thisItem, Group).ShiftKids()
                End If
                ParentGroup = ParentGroup.Parent
            End While
        End If

    End Sub

    Private Sub NameText_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles BigPanel.NameTextTextChanged
        If Not Object.Equals(NameInUse, Nothing) Then
            ' This runs on every edit. The rename goes through only when the trimmed text is
            ' non-empty and NameInUse returns False for it; otherwise the box is set back to
            ' the model's name. With no NameInUse set, edits are ignored.
            If Not NameInUse.Invoke(BigPanel.NameText.Text.Trim()) And Not String.IsNullOrEmpty(BigPanel.NameText.Text.Trim()) Then
                Dim newName As String
                Dim buffer As String
                ' The old name is kept so WidgetNameChanged can report both names.
                buffer = Name
                newName = BigPanel.NameText.Text
                Text = newName

                ' Widget Name and model name are kept equal because member widgets are found
                ' in their container by the model's name.
                Name = newName
                myGroup.Name = newName
                TinyPanel.NameLabel.Text = newName
                BigPanel.NameLabel.Text = newName
                ToolTipGroup.SetToolTip(Me, "Name: " + newName)
                RaiseEvent WidgetNameChanged(buffer, newName)
            Else
                BigPanel.NameText.Text = myGroup.Name
            End If
        End If
    End Sub

    Private Sub ToggleLEDButton_Click(ByVal LEDOn As Boolean) Handles TinyPanel.WinkButtonClick, BigPanel.ToggleLEDButtonClick
        If LEDOn Then
            myGroup.TurnLEDGroupOn()
            If BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_on) Then
            Else
                BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
            End If
            If BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_on) Then
            Else
                TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
            End If
        Else
            myGroup.TurnLEDGroupOff()
            If BitMapEquals(BigPanel.ToggleLEDButton.BackgroundImage, My.Resources.wink_off) Then
            Else
                BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            End If
            If BitMapEquals(TinyPanel.WinkButton.BackgroundImage, My.Resources.small_wink_off) Then
            Else
                TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
            End If

        End If
        ' PushWink only repaints descendant widgets and sends nothing to the model.
        PushWink(LEDOn)
    End Sub

    Private Sub BigPanel_ToggleLEDButtonClickIC(ByVal column As Byte, ByVal LEDOn As Boolean) Handles BigPanel.ToggleLEDButtonClickIC
        If LEDOn Then
            If column < myGroup.ObjectCount Then
                ' Columns count from the end of the member list. With 4 members, column 0 is
                ' Item(3) and column 1 is Item(2). Columns at or past ObjectCount are ignored,
                ' and the member picked must be an IIconyx or the cast throws.
                CType(myGroup.Item(myGroup.ObjectCount - 1 - column), IIconyx).SendLEDOn(0)
            End If
        Else
            If column < myGroup.ObjectCount Then
                CType(myGroup.Item(myGroup.ObjectCount - 1 - column), IIconyx).SendLEDOff(0)
            End If

        End If
    End Sub

    Private Sub PushWink(ByVal LEDOn As Boolean)
        'Blink all down the hierarchicial chain
        Dim mySimpleControl As Group, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is RCData.IAmp Then

                ' Amp widgets also have a routing panel to repaint; group widgets do not.
                Dim newAmp As Amp
                newAmp = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                If LEDOn Then
                    newAmp.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
                    newAmp.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on
                    newAmp.RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on

                Else
                    newAmp.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
                    newAmp.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
                    newAmp.RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off

                End If

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)

                If LEDOn Then
                    mySimpleControl.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_on
                    mySimpleControl.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_on

                Else
                    mySimpleControl.TinyPanel.WinkButton.BackgroundImage = My.Resources.small_wink_off
                    mySimpleControl.BigPanel.ToggleLEDButton.BackgroundImage = My.Resources.wink_off
                End If

                ' Recursion reaches amps in nested groups at any depth.
                mySimpleControl.PushWink(LEDOn)
            End If
        Next
    End Sub

    Private Sub PinkButton_Click() Handles BigPanel.PinkButtonClick

        ' This loads the stored pink level into the box. That may raise TestToneLevel_Changed,
        ' which acts on whichever tone button is lit at that moment.
        BigPanel.TestToneLevelUpDown.Value = myGroup.PinkTone.Gain

        ' The selection is sent only while the test tone is on; otherwise only the boxes
        ' change.
        If BitMapEquals(BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_on) Then

            myGroup.setTestSelect(3) ' 3 == PINK
        End If
    End Sub
    Private Sub SineButton_Click() Handles BigPanel.SineButtonClick

        BigPanel.TestToneFreqUpDown.Value = myGroup.SineTone.Frequency
        BigPanel.TestToneLevelUpDown.Value = myGroup.SineTone.Gain

        If BitMapEquals(BigPanel.TestTone.BackgroundImage, My.Resources.wink_audio_on) Then

            myGroup.setTestSelect(2) ' 2 == sine
        End If
    End Sub
    Private Sub TestTone_Click(ByVal ToneOn As Boolean) Handles BigPanel.TestToneClick

        ' If neither tone button is lit, turning the tone on sends nothing.
        If ToneOn Then
            If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
                myGroup.setTestSelect(3)
            ElseIf BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
                myGroup.setTestSelect(2) ' 2 == sine
            End If
        Else
            ' Turning the tone off sends 1.
            myGroup.setTestSelect(1)
        End If

    End Sub
    Private Sub TestToneFrequency_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.TestToneFreqUpDownValueChanged

        ' Frequency changes are ignored while pink is lit.
        If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
            Return
        End If
        If BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
            ' CType to Integer rounds a fractional box value to the nearest integer, with
            ' halves going to the even one.
            myGroup.setSineFreq(CType(BigPanel.TestToneFreqUpDown.Value, Integer))
            ' This pushes the frequency as the model holds it after setSineFreq, not the box's
            ' raw value.
            PushSineFreq(myGroup.SineTone.Frequency)
        End If
    End Sub
    Private Sub TestToneLevel_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.TestToneLevelUpDownValueChanged
        If BitMapEquals(BigPanel.PinkButton.BackgroundImage, My.Resources.wink_pink_on) Then
            myGroup.setPinkLevel(CType(BigPanel.TestToneLevelUpDown.Value, Integer))
            PushPinkLevel(myGroup.PinkTone.Gain)
        Else

            If BitMapEquals(BigPanel.SineButton.BackgroundImage, My.Resources.volts_watts_on) Then
                myGroup.setSineLevel(CType(BigPanel.TestToneLevelUpDown.Value, Integer))
                PushSineLevel(myGroup.SineTone.Gain)
            End If
        End If

    End Sub

    Private Sub PushSineFreq(ByVal NewSineFreq As Integer)
        'Push the sine frequency all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is RCData.IAmp Then


                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                ' Each member is switched to the sine display along with the new frequency.
                myUnit.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                myUnit.BigPanel.SineButton.ForeColor = Color.Lime
                myUnit.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                myUnit.BigPanel.TestToneFreqUpDown.Value = NewSineFreq

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group

                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)
                ' The images are set before the value. If the value change raises this child's
                ' TestToneFrequency_Changed, sine then already reads as lit there.
                mySimpleControl.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                mySimpleControl.BigPanel.SineButton.ForeColor = Color.Lime
                mySimpleControl.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                mySimpleControl.BigPanel.TestToneFreqUpDown.Value = NewSineFreq

                mySimpleControl.PushSineFreq(NewSineFreq)
            End If
        Next
    End Sub
    Private Sub PushSineLevel(ByVal NewSineLevel As Integer)
        'tOGGLE sine, toggle pink on all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then

                Dim myAmp As IAmp
                myAmp = CType(myGroup.Item(i), IAmp)

                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                ' Setting a level in sine mode also switches every member's display to sine.
                myUnit.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                myUnit.BigPanel.SineButton.ForeColor = Color.Lime

                myUnit.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                myUnit.BigPanel.TestToneLevelUpDown.Value = NewSineLevel


            ElseIf TypeOf myGroup.Item(i) Is IGroup Then
                'Set the group button locally, too

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)

                mySimpleControl.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_on
                mySimpleControl.BigPanel.SineButton.ForeColor = Color.Lime
                mySimpleControl.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_off

                mySimpleControl.BigPanel.TestToneLevelUpDown.Value = NewSineLevel


                mySimpleControl.PushSineLevel(NewSineLevel)
            End If
        Next
    End Sub
    Private Sub PushPinkLevel(ByVal NewPinkLevel As Integer)
        'selectedPink all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then

                Dim myAmp As IAmp
                myAmp = CType(myGroup.Item(i), IAmp)

                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)
                ' Pink is shown lit and sine unlit on every member.
                myUnit.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_off1
                myUnit.BigPanel.SineButton.ForeColor = Color.White
                myUnit.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_on

                myUnit.BigPanel.TestToneLevelUpDown.Value = NewPinkLevel

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)
                mySimpleControl.BigPanel.SineButton.BackgroundImage = My.Resources.volts_watts_off1
                mySimpleControl.BigPanel.SineButton.ForeColor = Color.White
                mySimpleControl.BigPanel.PinkButton.BackgroundImage = My.Resources.wink_pink_on
                mySimpleControl.BigPanel.TestToneLevelUpDown.Value = NewPinkLevel

                mySimpleControl.PushPinkLevel(NewPinkLevel)
            End If
        Next
    End Sub

    Friend Sub BigPanel_GainChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.GainUpDownValueChanged, BigPanel.GainSliderValueChanged
        Dim myDiff As Double, myCurrentLowestGain As Double, myCurrentHighestGain As Double
        'Let's see where we are for group change

        'See if, and how, this will affect our kids
        myCurrentLowestGain = myGroup.GetLowestGain()
        myCurrentHighestGain = myGroup.GetHighestGain()

        ' The step is always taken from GainUpDown, whichever control fired. A gain of -10
        ' with the box at -6 gives a step of 4, which SetRelativeGain adds to every member.
        myDiff = CType(BigPanel.GainUpDown.Value, Double) - myGroup.Gain
        Dim currentKeys As Keys = System.Windows.Forms.Control.ModifierKeys
        ' This tests for Shift alone, so Shift with Ctrl counts as not held. With Shift held,
        ' the group's own gain moves but members keep theirs and their widgets are not
        ' refreshed.
        If currentKeys <> Keys.Shift Then
            myGroup.SetRelativeGain(myDiff)
        End If
        myGroup.Gain += myDiff

        'set relative gain to its proper place.
        myGroup.RelativeGain = myGroup.Gain

        ' Any gain below -50 puts the slider at -51, while the box keeps the real value.
        If myGroup.Gain < -50 Then
            BigPanel.GainSlider.Value = -51
        Else
            BigPanel.GainSlider.Value = CInt(myGroup.Gain)
        End If

        ' If writing the slider or the box raises this handler again, the box then equals
        ' myGroup.Gain and the step works out to 0.
        BigPanel.GainUpDown.Value = CDec(myGroup.Gain)

        If currentKeys <> Keys.Shift Then
            ' diff is only passed on down. PushGain reads each member's gain back from the
            ' model, which SetRelativeGain has already changed.
            PushGain(CInt(myDiff))
        End If

    End Sub

    Friend Sub BigPanel_GainInvertChanged(ByVal InvertOn As Boolean) Handles BigPanel.InputGainInvert
    End Sub

    Private Sub PushGain(ByVal diff As Integer)
        'Push the gain all down the hierarchicial chain
        Dim mySimpleControl As Group, myUnit As Amp, hostGrid As SystemGroupCustomContainerControl

        ' This updates member widgets only and sends nothing from here. Every member must have
        ' a widget in SystemGrouping under its model name; otherwise Item returns Nothing and
        ' the next use throws.
        hostGrid = CType(TopLevelControl, SpeakerNetForm).SystemGrouping
        For i As Integer = 0 To myGroup.ObjectCount - 1
            If TypeOf myGroup.Item(i) Is IAmp Then

                Dim myAmp As IAmp
                myAmp = CType(myGroup.Item(i), IAmp)

                myUnit = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Amp)

                myUnit.BigPanel.GainUpDown.Value = CDec(myAmp.UserGain.Value)
                If myAmp.UserGain.Value < -50 Then
                    myUnit.BigPanel.GainSlider.Value = -51
                Else
                    myUnit.BigPanel.GainSlider.Value = CInt(myAmp.UserGain.Value)
                End If

            ElseIf TypeOf myGroup.Item(i) Is IGroup Then

                ' Push setting to group
                mySimpleControl = CType(hostGrid.Controls.Item(CType(myGroup.Item(i), IAdjustable).Name), Group)

                mySimpleControl.BigPanel.GainUpDown.Value = CType(myGroup.Item(i), IGroup).Gain

                If CType(myGroup.Item(i), IGroup).Gain < -50 Then
                    mySimpleControl.BigPanel.GainSlider.Value = -51
                Else
                    mySimpleControl.BigPanel.GainSlider.Value = CInt(CType(myGroup.Item(i), IGroup).Gain)
                End If
                mySimpleControl.PushGain(diff)

            End If
        Next
    End Sub

    Private Sub saveToDSPButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BigPanel.saveToDSPButtonClick
        ' The wait cursor covers the call, which holds the UI thread until it returns.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        myGroup.SaveToDSP_Group()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' This is logged only after SaveToDSP_Group returns.
        Log("Group '" & Me.Name & "' saved settings to its member DSPs.")

    End Sub

    Private Sub BigPanel_RestartButtonClicked() Handles BigPanel.RestartButtonClicked
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        myGroup.ResetDSP_Group()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub EQBypass_Click(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Handles BigPanel.EQBypassClick
        'set the value on Our DSP 
        myGroup.SetEQBypass(EQNum, BypassOn)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub
    Private Sub EQ_FreqChanged(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles BigPanel.FreqPEQValueChanged

        'set the value on Our DSP 
        myGroup.SetEQFreq(EQNum, NewValue)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub
    Private Sub EQ_BndwChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles BigPanel.BndwPEQValueChanged

        'set the value on Our DSP 
        myGroup.SetEQBndw(EQNum, NewValue)


        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub

    Private Sub EQ_GainChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles BigPanel.GainPEQValueChanged

        'set the value on Our DSP 
        myGroup.SetEQGain(EQNum, NewValue)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub


    Private Sub HighPassBypass_Changed(ByVal BypassOn As Boolean) Handles BigPanel.HighPassBypassClick
        'set the value on Our DSP 
        myGroup.SetHighPassBypass(BypassOn)

        'call the routine that causes the other amp panels to reload their knob values
        SyncGroupControlData()

    End Sub

End Class
