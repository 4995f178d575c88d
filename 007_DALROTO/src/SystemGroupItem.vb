' Serves as the shared base control for the amp, group and source items placed on a layout. It
' keeps the item's kind, key and selection state and a set of per-stage bypass flags, and it
' declares the events the surrounding view handles. Selection goes through SetSelected or
' SetDeselected: each raises its event first and then assigns Selected. The Selected setter swaps
' background artwork for the concrete subclass and, for an open group, pushes the same state to
' each member control in the parent. MyObject and WhoAmI branch on the stored item type and cast
' Me to match, so a type that disagrees with the runtime class makes those casts throw.
Imports System.ComponentModel

Public Class SystemGroupItem

    'CLASS VARIABLES
    Private _Amp As RCData.IAmp
    Private _Group As RCData.IGroup
    Private _Selected As Boolean
    Friend ControlledInSysTune As Boolean = False

    'DEV NOTE: I SET THE NAME OF THE OBJECT = TO KEY IN THE COLLECTION

    Private _Key As String
    Private _Type As ItemType
    ''' <summary>
    ''' Only the Source branches of the Selected setter read this flag, choosing speaker artwork
    ''' over source artwork when it is set.
    ''' </summary>
    Private _AmTiny As Boolean = False


    Public SmallTinyLoc As System.Drawing.Point

    Friend NameInUse As DALROTO.GlobalFunctions.FxnStringInReturnsBool
    'RECORD BYPASS SETTINGS FOR SUPERVISOR MODE
    Public Structure WasBypassed
        Public HighPass As Boolean
        Public LowShelf As Boolean
        Public EQ1 As Boolean
        Public EQ2 As Boolean
        Public EQ3 As Boolean
        Public EQ4 As Boolean
        Public EQ5 As Boolean
        Public EQ6 As Boolean
        Public EQ7 As Boolean
        Public EQ8 As Boolean
        Public HighShelf As Boolean
        Public LowPass As Boolean
    End Structure

    ''' <summary>
    ''' Because WasBypassed is a Structure held in a field, its members can be assigned in place as
    ''' TurnOffBypassList does, but copying it into a local or a property gives an independent copy.
    ''' </summary>
    Public BypassAllList As New WasBypassed


#Region " EVENTS "

    Public Event WidgetNameChanged(ByVal OldName As String, ByVal NewName As String)

    Public Event ItemAssigned(ByRef NewAmp As RCData.IAmp)

    Public Event ItemClosed(ByRef item As SystemGroupItem)

    Public Event ItemDoubleClicked(ByRef item As SystemGroupItem)

    Public Event ItemSelected(ByRef child As SystemGroupItem)


    Public Event ItemDeselected(ByRef child As SystemGroupItem)

    Public Event ItemMoved()

    Public Event ItemMoving(ByVal mouseDiff As Point)

    'MOUSE DOWN IS USED TO START SELECTION LOGIC
    Public Event ItemMouseDown()

    'MULTISELECT CONTEXTMENU STRIP EVENTS
    Public Event CopyItem()

    Public Event PasteItem()

    Public Event DeleteItem(ByRef ItemToDelete As SystemGroupItem)

    Public Event DeleteItems()

    Public Event GroupItems()

    Public Event ItemSaveClicked(ByRef Item As SystemGroupItem)

    Public Event ItemPowerClicked(ByRef Item As SystemGroupItem)

    Public Event ItemMuteClicked(ByRef Item As SystemGroupItem)

    Public Event ControlInSysTune(ByRef Item As SystemGroupItem, ByVal ControlThisItem As Boolean)

    Public Event UpdateSysTuneWindow()

#End Region

#Region " ENUMS "

    Public Enum ItemType
        AmpItem = 1
        GroupItem = 2
    End Enum

#End Region

#Region " PROPERTIES "

    ''' <summary>
    ''' At design time the stored value is ignored and AmpItem is reported, so the designer always
    ''' sees an amp item whatever _Type holds.
    ''' </summary>
    Public Property SGIType() As ItemType
        Get
            If Me.DesignMode Then
                Return ItemType.AmpItem
            Else
                Return _Type
            End If
        End Get
        Set(ByVal value As ItemType)
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this property changes only the visuals and the stored flag; no ItemSelected or
    ''' ItemDeselected event is raised here, even for group members updated below.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            Dim x As Color
            If _Selected = True Then
                x = System.Drawing.Color.Navy
            Else
                x = System.Drawing.Color.DimGray
            End If
            ' An item's button state is shown only by which image is on the button, so each image
            ' is compared bitmap by bitmap against the known variants and swapped for its selected
            ' "_sel" counterpart. An image that matches none of the listed variants is left
            ' unchanged.
            If _Selected = True Then
                Select Case True
                    Case TypeOf Me Is Amp
                        DirectCast(Me, Amp).TinyPanel.BackgroundImage = My.Resources.single_speaker_supervision_on
                        DirectCast(Me, Amp).RoutingPanel.BackgroundImage = My.Resources.single_speaker_connect_on

                        If GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_off) Then
                            DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off_sel
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_on) Then
                            DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on_sel
                        End If

                        If GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off_busy) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_sel_busy
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on_busy) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_sel_busy
                        End If

                    Case TypeOf Me Is Group
                        DirectCast(Me, Group).TinyPanel.BackgroundImage = My.Resources.group_supervision_on
                    Case TypeOf Me Is Source
                        ' A Source in tiny mode reuses the single-speaker connect artwork instead
                        ' of the source artwork.
                        If AmTiny Then
                            DirectCast(Me, Source).RoutingPanel.BackgroundImage = My.Resources.single_speaker_connect_on
                        Else
                            DirectCast(Me, Source).RoutingPanel.BackgroundImage = My.Resources.single_source_connect_on
                        End If
                    Case Else
                End Select
            Else
                ' This mirrors the branch above, mapping each "_sel" image back to its plain
                ' variant so that deselecting restores the unselected look, including the busy
                ' mute states.
                Select Case True
                    Case TypeOf Me Is Amp
                        DirectCast(Me, Amp).TinyPanel.BackgroundImage = My.Resources.single_speaker_supervision_off
                        DirectCast(Me, Amp).RoutingPanel.BackgroundImage = My.Resources.single_speaker_connect_off

                        If GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_off_sel) Then
                            DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_off
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage, My.Resources.connect_wink_on_sel) Then
                            DirectCast(Me, Amp).RoutingPanel.WinkButton.BackgroundImage = My.Resources.connect_wink_on
                        End If

                        If GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off_sel) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on_sel) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_off_sel_busy) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_off_busy
                        ElseIf GlobalFunctions.BitMapEquals(DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage, My.Resources.connect_mute_on_sel_busy) Then
                            DirectCast(Me, Amp).RoutingPanel.MuteButton.BackgroundImage = My.Resources.connect_mute_on_busy
                        End If

                    Case TypeOf Me Is Group
                        DirectCast(Me, Group).TinyPanel.BackgroundImage = My.Resources.group_supervision_off
                    Case TypeOf Me Is Source
                        If AmTiny Then
                            DirectCast(Me, Source).RoutingPanel.BackgroundImage = My.Resources.single_speaker_connect_off
                        Else
                            DirectCast(Me, Source).RoutingPanel.BackgroundImage = My.Resources.single_source_connect_off
                        End If
                    Case Else
                End Select
            End If
            ' Only an open group propagates its state. Each member is looked up in the parent's
            ' Controls by the member's Name, which relies on controls being named after their key.
            ' Because each member's own setter runs, an open nested group passes the state on to
            ' its own members in turn.
            If TypeOf Me Is Group Then
                Dim SelectedGroup As Group = DirectCast(Me, Group)
                If SelectedGroup.GroupOpen = True Then
                    For i As Integer = 0 To SelectedGroup.myGroup.ObjectCount - 1
                        If Equals(Parent, Nothing) = False Then
                            Dim SelectedItemChild As SystemGroupItem = Parent.Controls(SelectedGroup.myGroup(i).Name)
                            SelectedItemChild.Selected = _Selected
                        End If
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' This reads _Type directly rather than SGIType, so the design-mode override does not apply
    ''' here. An item whose type was never set has _Type 0 and gets Nothing.
    ''' </summary>
    Public ReadOnly Property MyObject() As RCData.IAdjustable
        Get
            If _Type = ItemType.AmpItem Then
                Return DirectCast(Me, Amp).myAmp
            ElseIf _Type = ItemType.GroupItem Then
                Return DirectCast(Me, Group).myGroup
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property

    Public Property AmTiny() As Boolean
        Get
            Return _AmTiny
        End Get
        Set(ByVal value As Boolean)
            _AmTiny = value
        End Set
    End Property

#End Region

#Region " METHODS "

    ''' <summary>
    ''' The event is raised before Selected changes, so handlers still see the previous Selected
    ''' value. Focus is then moved to this control.
    ''' </summary>
    Public Sub SetSelected()
        RaiseEvent ItemSelected(Me)

        'Triggers the Selected Property
        Selected = True

        Focus()
    End Sub

    ''' <summary>
    ''' As in SetSelected, the event fires before the state changes, but focus is not touched when
    ''' deselecting.
    ''' </summary>
    Public Sub SetDeselected()
        RaiseEvent ItemDeselected(Me)
        Selected = False
    End Sub

    ''' <summary>
    ''' Clears all twelve stage flags, leaving the same result as a freshly created WasBypassed.
    ''' </summary>
    Public Sub TurnOffBypassList()
        BypassAllList.HighPass = False
        BypassAllList.LowShelf = False
        BypassAllList.EQ1 = False
        BypassAllList.EQ2 = False
        BypassAllList.EQ3 = False
        BypassAllList.EQ4 = False
        BypassAllList.EQ5 = False
        BypassAllList.EQ6 = False
        BypassAllList.EQ7 = False
        BypassAllList.EQ8 = False
        BypassAllList.HighShelf = False
        BypassAllList.LowPass = False
    End Sub

    'DEV NOTE: Diag logging procedures... call if it is anticipated that this will fail
    Protected Sub SetLog(ByVal WhatToLog As String, ByVal LogValue As String)
        Dim strArray As String() = WhoAmI()
        GlobalFunctions.Log("Set " & strArray(0) & " '" & strArray(1) & "'" & strArray(2) & " to have a " & WhatToLog & " of " & LogValue)
    End Sub


    ''' <summary>
    ''' Uses the same wording as SetLog, prefixed with "Failed to set" so that failures can be told
    ''' apart in the log.
    ''' </summary>
    Protected Sub FailSetLog(ByVal WhatToLog As String, ByVal LogValue As String)
        Dim strArray As String() = WhoAmI()
        GlobalFunctions.Log("Failed to set " & strArray(0) & " '" & strArray(1) & "'" & strArray(2) & " to have a " & WhatToLog & " of " & LogValue)
    End Sub


    ''' <summary>
    ''' The suffix from WhoAmI is placed directly after the quoted name, so an amp line reads
    ''' "Tested Amp 'Left' (m) with ..." and a group line has nothing between the name and " with".
    ''' </summary>
    Protected Sub TestLog(ByVal WhatTest As String)
        Dim strArray As String() = WhoAmI()
        GlobalFunctions.Log("Tested " & strArray(0) & " '" & strArray(1) & "'" & strArray(2) & " with " & WhatTest)
    End Sub

    ''' <summary>
    ''' Returns a three-element array holding the item kind, the item name and a suffix. Only amps
    ''' have a non-empty suffix, which is the space-prefixed, parenthesised value of MACAddress(0).
    ''' Any other _Type, including the unset value 0, yields "Unknown" for both the kind and the
    ''' name.
    ''' </summary>
    Private Function WhoAmI() As String()
        Select Case _Type
            Case ItemType.AmpItem
                Dim items(2) As String
                items(0) = "Amp"
                items(1) = Name
                items(2) = " (" & DirectCast(Me, Amp).myAmp.MACAddress(0) & ")"
                Return items
            Case ItemType.GroupItem
                Dim items(2) As String
                items(0) = "Group"
                items(1) = Name
                items(2) = ""
                Return items
            Case Else
                Dim items(2) As String
                items(0) = "Unknown"
                items(1) = "Unknown"
                items(2) = ""
                Return items
        End Select
    End Function

    ''' <summary>
    ''' This and the following overridable methods have empty bodies in the base class, so calling
    ''' one on a subclass that does not override it has no effect.
    ''' </summary>
    Public Overridable Sub SetForBig()
    End Sub

    Public Overridable Sub SetForSmall()
    End Sub

    Public Overridable Sub SetForTiny()
    End Sub

    Public Overridable Sub SetDesignerMode()
    End Sub

    Public Overridable Sub SetOperatorMode()
    End Sub

    Public Overridable Sub SetSupervisorMode()
    End Sub

    Public Overridable Sub ViewModeChanged(ByVal ModeName As String)
    End Sub

    ''' <summary>
    ''' Also empty in the base class; CanGroup defaults to True when a caller passes only
    ''' MultiSelect.
    ''' </summary>
    Public Overridable Sub SetContextMenuStrip(ByVal MultiSelect As Boolean, Optional ByVal CanGroup As Boolean = True)
    End Sub

#End Region

End Class
