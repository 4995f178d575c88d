' Finds devices through the shared communication controller and builds a new group, `newSystem`,
' from the live Iconyx units among them. When the Go button is clicked it resets the counters and
' then either only resets the form (red button) or scans. A scan first collects units, then merges
' 8-driver units whose array type has several columns into `CICArray` objects keyed by `RHArray`
' ID, then reports counts and column mismatches. `PlaceInGroup` files one amp into the
' `SpeakerSystem` tree by its group names, and shares the `totalprocessed`, `totaldevices` and
' `DoneScanning` fields with the scan.
Imports RCData.BusinessLogic
Imports BeamWare2.Communication.CommController
Imports BeamWare2.Objects
Imports BeamWare2.Communication
Imports RCData

Public Class GroupScan
    ''' <summary>
    ''' Counts Iconyx units accepted during a scan; `PlaceInGroup` compares `totalprocessed` against
    ''' it before re-enabling the buttons.
    ''' </summary>
    Private totaldevices As Integer = 0
    Private totalprocessed As Integer = 0
    Private MainForm As SpeakerNetForm
    Private mainLogic As BusinessLogic
    ''' <summary>
    ''' Set to True only at the end of a completed scan, so `PlaceInGroup` cannot re-enable the
    ''' buttons while a scan is still running.
    ''' </summary>
    Private DoneScanning As Boolean = False
    Private StartingText As String
    ''' <summary>
    ''' Replaced with a new `CGroup` on every scan that runs, so it holds only units from the latest
    ''' scan.
    ''' </summary>
    Public newSystem As RCData.IGroup

    Public Sub New(ByRef formLogic As BusinessLogic)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mainLogic = formLogic
        ' Captures the title before a scan changes it to "Building Arrays...", so both the reset
        ' branch and the end of a scan can restore it.
        StartingText = Me.Text
    End Sub

    Private Sub SetupAndGo(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Friend Sub ScanGroups(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoButton.Click

        ' Raised before the counters are reset, on every click, including clicks that only reset
        ' the form.
        RaiseEvent ScanButtonClicked() 'Tell all iconyxes to stop seeking broadcast responses.


        totaldevices = 0
        Scanned.Text = totaldevices.ToString
        ' The scan runs inside this handler on the UI thread, so each label is refreshed
        ' explicitly to repaint while the loops block.
        Scanned.Refresh()          'Reset the form.

        totalprocessed = 0
        Processed.Text = totalprocessed.ToString
        Processed.Refresh()

        DoneScanning = False

        ' A red button marks the scanning state; this branch clears that state and returns without
        ' scanning.
        If GoButton.BackColor = Color.Red Then

            GoButton.Text = "Scan"    'If the button is red the scanning has ended, but the user wants to scan again. Reset.
            GoButton.BackColor = SystemColors.Control
            OKButton.Enabled = False
            Me.Text = StartingText

        Else                           'OTHERWISE> at this point we're going to scan.

            GoButton.BackColor = Color.Red
            GoButton.Text = "| Scanning! |"
            OKButton.Enabled = False
            Me.Text = "Building Arrays..."

            Dim DeviceList As ICollection(Of CNDevice) = mainLogic.CommController.GetDevices()

            Dim IconPack As New List(Of IIconyx) 'This is the array that will hold our new units.

            For Each device As CNDevice In DeviceList
                Dim strData As String = ""
                ' A device goes on only if the SNMP get of the standard system description OID
                ' succeeds; the returned text itself is not used.
                If mainLogic.CommController.GetSNMPString(device.IP, "1.3.6.1.2.1.1.1.0", strData) Then
                    Dim dtObj As IAmp = RCData.AmpFactory.CreateUnit(device.MAC, mainLogic.CommController)

                    If (TypeOf dtObj Is IIconyx) And (dtObj.Alive) Then

                        ' Each accepted unit is registered with `IconyxComm` and given the serial
                        ' adapter MACs before its slaves and version are queried.
                        mainLogic.CommController.IconyxComm.AddDevice(dtObj.MACAddress)
                        dtObj.SetSerialMACs(mainLogic.CommController.SerialAdapterMAC)
                        CType(dtObj, IIconyx).FindSlaves()
                        CType(dtObj, IIconyx).FetchMicroVersionAssemblyRev()
                        IconPack.Add(dtObj)

                        totaldevices += 1
                        Scanned.Text = totaldevices.ToString
                        Scanned.Refresh()

                    End If
                End If
            Next

            newSystem = New RCData.CGroup
            Dim ArrayCount As Integer = 0

            For Each Unit As IIconyx In IconPack 'Here we group things up big time.

                Try

                    ' Any exception from here down to the grouping is caught below, and the unit
                    ' is then added on its own.
                    Unit.RHArray.UpdateFromHardware(New RHColumnData(Unit.HardwareData(0)))
                    '***! This code is gross, because the Iconyx reports back that they are RHArray.A_1x8 when in all master configuration! ***
                    If Unit.Drivers = 8 Then
                        ' the following test is to prevent arrays with regular columns only from being considered as all-master arrays.
                        If RHArray.getColumnCount(Unit.RHArray.ArrayType) > 1 Then
                            ' Looks for an existing `CICArray` whose `RHArray` ID matches; for
                            ' example, two 8-driver units reporting ID 3 on a two-column type end
                            ' up together in "Array 1".
                            Dim EffectiveArray As Boolean = False
                            For Index = 0 To newSystem.ObjectCount - 1
                                If TypeOf newSystem.Item(Index) Is RCData.CICArray Then
                                    If CType(newSystem.Item(Index), CICArray).RHArray.ID = Unit.RHArray.ID Then ' if an array with the
                                        CType(newSystem.Item(Index), CICArray).AddToGroup(Unit) 'same ID has already been created,
                                        EffectiveArray = True 'add this all-master iconyx to the array
                                        Exit For '            and continue
                                    End If
                                End If
                            Next
                            If Not EffectiveArray Then
                                ' otherwise create a new array object starting with only this iconyx
                                ArrayCount += 1
                                ' `ArrayCount` rises only when a new array is created, so names
                                ' run "Array 1", "Array 2" in the order first seen.
                                Dim newArray As New CICArray("Array " + ArrayCount.ToString)
                                newArray.AddToGroup(Unit)
                                ' The new array's `RHArray` is refreshed from the array's own
                                ' hardware data once its first unit is in it.
                                newArray.RHArray.UpdateFromHardware(New RHColumnData(newArray.HardwareData))
                                newSystem.AddToGroup(newArray)
                            End If
                        Else
                            newSystem.AddToGroup(Unit)
                        End If
                    Else
                        newSystem.AddToGroup(Unit)
                    End If
                    '***! end of gross code !***

                Catch ex As Exception
                    ' A unit whose hardware data fails to parse or group is kept as a standalone
                    ' entry rather than dropped.
                    newSystem.AddToGroup(Unit)
                End Try

                ' Counts every unit, whether it was grouped, kept alone or failed.
                totalprocessed += 1
                Processed.Text = totalprocessed.ToString
                Processed.Refresh()
            Next

            Dim strFault As String = ""
            Dim numOKCon As Integer = 0
            Dim numArrayCon As Integer = 0
            Dim numFaultCon As Integer = 0

            For index As Integer = 0 To (newSystem.ObjectCount - 1)
                If TypeOf newSystem.Item(index) Is RCData.CICArray Then
                    numArrayCon += 1
                    CType(newSystem.Item(index), RCData.CICArray).SortArray()
                    ' Flags an array whose member count differs from its type's column count; a
                    ' three-column type holding two units adds "'Array 1' expected 3 columns, has
                    ' 2."
                    If (RHArray.getColumnCount(CType(newSystem.Item(index), CICArray).RHArray.ArrayType) <> CType(newSystem.Item(index), RCData.CGroup).ObjectCount) Then
                        numFaultCon += 1
                        strFault &= "'" + newSystem.Item(index).Name + "' expected " _
                                  & RHArray.getColumnCount(CType(newSystem.Item(index), CICArray).RHArray.ArrayType).ToString _
                                  & " columns, has " & CType(newSystem.Item(index), CGroup).ObjectCount.ToString + "." + vbCrLf
                    End If
                Else
                    ' Every entry that is not a `CICArray` is counted as a regular column or
                    ' array.
                    numOKCon += 1
                End If
            Next

            Dim strRes As String = "The software found: " + vbCrLf + vbCrLf + numOKCon.ToString + " regular column(s)/array(s)." + vbCrLf + numArrayCon.ToString + " 'All-Master' array(s)." + vbCrLf

            If (numFaultCon > 0) Then
                strRes &= vbCrLf + numFaultCon.ToString + " 'All-Master' arrays were detected with missing columns:" + vbCrLf + strFault
            End If

            ' The buttons are reset before the blocking message box so the form is usable again
            ' once it is dismissed.
            DoneScanning = True
            GoButton.Text = "Re-scan"    'Reset the buttons
            GoButton.BackColor = SystemColors.Control
            OKButton.Enabled = True
            Me.Text = StartingText
            MessageBox.Show(strRes)

        End If
    End Sub

    ''' <summary>
    ''' Starts the placement at index 1 of the amp's `Groups` names, so index 0 is never read.
    ''' </summary>
    Private Sub AssignToGroups(ByRef AmpToPlace As RCData.IAmp)
        PlaceInGroup(AmpToPlace, mainLogic.SpeakerSystem, AmpToPlace.Groups, 1)
    End Sub

    ''' <summary>
    ''' Descends one level per name, from depth 1 to 4, finding or creating each child group. It
    ''' stops past depth 4 or at a Nothing or empty name, then moves the amp from the root into the
    ''' current group. For example, `Groups` {x, "Main", "Left", ""} places the amp in Main/Left. A
    ''' `Groups` array too short for the depth reached throws.
    ''' </summary>
    Private Sub PlaceInGroup(ByRef AmpToPlace As RCData.IAmp, ByRef CurrentGroup As RCData.IGroup, ByVal Groups() As String, ByVal depth As Integer)
        If depth > 4 Then

            mainLogic.SpeakerSystem.DelFromGroup(AmpToPlace)
            CurrentGroup.AddToGroup(AmpToPlace)

            totalprocessed += 1
            Processed.Text = totalprocessed
            Processed.Refresh()

            ' The buttons are re-enabled only once every scanned device is placed and the scan has
            ' finished.
            If (totalprocessed = totaldevices) And DoneScanning Then
                GoButton.BackColor = SystemColors.Control    'Reset the buttons
                GoButton.Text = "Re-scan"
                GoButton.Refresh()
                OKButton.Enabled = True
                OKButton.Refresh()
            End If

        Else

            Dim GroupName As String = Groups(depth)

            ' `Object.Equals` treats a Nothing name safely; both Nothing and "" end the descent at
            ' the current group.
            If Not (System.Object.Equals(GroupName, Nothing)) And Not (System.Object.Equals(GroupName, "")) Then

                ' Only direct children are searched, so an equal name deeper in the tree does not
                ' count.
                If CurrentGroup.HasNameNonRecursive(GroupName) Then

                    PlaceInGroup(AmpToPlace, CurrentGroup.FetchObject(GroupName), Groups, depth + 1)

                Else

                    ' The new group is attached before recursing, so later amps with the same name
                    ' find and reuse it.
                    Dim newGroup As IGroup = New RCData.CGroup(GroupName)
                    CurrentGroup.AddToGroup(newGroup)
                    PlaceInGroup(AmpToPlace, newGroup, Groups, depth + 1)

                End If

            Else

                ' Removing the amp from the root first keeps it from being left both at the root
                ' and in the target group.
                mainLogic.SpeakerSystem.DelFromGroup(AmpToPlace)
                CurrentGroup.AddToGroup(AmpToPlace)

                totalprocessed += 1
                Processed.Text = totalprocessed
                Processed.Refresh()

                If totalprocessed = totaldevices And DoneScanning Then
                    GoButton.BackColor = SystemColors.Control    'Reset the buttons
                    GoButton.Text = "Re-scan"
                    GoButton.Refresh()
                    OKButton.Enabled = True
                    OKButton.Refresh()
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Listeners are told a scan is starting so that Iconyx units stop seeking broadcast responses.
    ''' </summary>
    Public Event ScanButtonClicked()

End Class
