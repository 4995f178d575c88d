Imports BeamWare2.Communication
Imports System.Threading.Thread
Imports System.Windows.Forms.Application
Imports System.Threading

Partial Public Class Group

    Inherits SystemGroupItem

    ''' <summary>
    ''' Rebuilds the Preset table from the stored metadata in .Metadata
    ''' </summary>
    Private Sub RebuildPresetsTable()
        ' EnableInput runs before the early exit so input is not left disabled when the Iconyx
        ' panel is absent.
        BigPanel.EnableInput()

        If BigPanel._IconyxPanel Is Nothing Then Exit Sub

        Dim myIC As RCData.CICArray = myGroup
        Dim PresetsViewItems As New List(Of System.Windows.Forms.ListViewItem)
        For Each PresetMetadata() As String In myIC.PresetsMetadata
            Dim theLVI As New System.Windows.Forms.ListViewItem(PresetMetadata)
            theLVI.Name = PresetMetadata(0)
            PresetsViewItems.Add(theLVI)
        Next
        If BigPanel._IconyxPanel.PresetsView.Items.Count <> 0 Then BigPanel._IconyxPanel.PresetsView.Items.Clear()
        BigPanel._IconyxPanel.PresetsView.Items.AddRange(PresetsViewItems.ToArray)

        If Not myIC.SevenSegDotsOn Then
            Dim Preset As Byte = myIC.LastPresetLoaded
            ' 255 means no preset has been recorded, so the digit shown on the device is used
            ' instead.
            If Preset = 255 Then Preset = myIC.CurrentSevenSegmentDigit
            ' Preset is a Byte, but the offset is computed as a Double and the sum is converted
            ' back to a Byte. For example, 16 drivers and digit 3 give 3 + 20 = 23, which must
            ' match a row Name taken from PresetMetadata(0). 8 drivers add 10, 24 add 30, and 32
            ' add 40.
            If myIC.RHArray.ArrayTypeStr.StartsWith("ICL") Then Preset = Preset + (CDbl(CDbl(10 * myIC.Drivers) / CDbl(8)))
            If BigPanel._IconyxPanel.PresetsView.Items.ContainsKey(Preset.ToString) Then
                BigPanel._IconyxPanel.PresetsView.Items.Item(Preset.ToString).BackColor = Drawing.Color.Lime
            End If
            'Wash Table
        Else
            Dim thedata() As Byte = myIC.HardwareData
            Dim extradata() As Byte = myIC.HardwareExtraData
            Dim itemstr As New List(Of String)
            itemstr.Add("WM")

            ' A buffer that is all 0xFF or all 0 counts as empty. Only mixed content means the
            ' device differs from the loaded preset.
            If Not extradata.All(Function(X As Byte) X = CByte("255")) And Not extradata.All(Function(X As Byte) X = CByte("0")) Then
                itemstr.Add("Device is changed from last loaded preset.")
            Else
                itemstr.Add("")
            End If

            If Not thedata.All(Function(X As Byte) X = CByte("255")) And Not thedata.All(Function(X As Byte) X = CByte("0")) Then
                Dim mypreset As New BeamWare2.Communication.RHColumnData(thedata)
                If mypreset IsNot Nothing Then
                    If mypreset.lobes IsNot Nothing Then
                        If mypreset.lobes.Count <> 0 Then
                            Dim lobedetails As String = ""
                            For Each thelobe As RHColumnDataLobe In mypreset.lobes
                                If lobedetails <> "" Then lobedetails = lobedetails & ", "
                                ' BeamCenter is shown 1-based, for example "(C: 3, S: 10°, O: 20°,
                                ' -3dB)".
                                lobedetails = lobedetails & "(C: " & (thelobe.BeamCenter + 1).ToString & ", S: " & thelobe.Degrees & "°, O: " & thelobe.LobeSize & "°, " & thelobe.RelativeLevel & "dB)"
                            Next
                            itemstr.Add(lobedetails)
                        Else
                            itemstr.Add("No Steering.")
                        End If
                    Else : itemstr.Add("")
                    End If
                End If
            Else
                itemstr.Add("No Data.")
            End If
            itemstr.Add("Y")
            Dim theLVI As New System.Windows.Forms.ListViewItem(itemstr.ToArray)
            ' The name "WM" is the key that the highlight below looks up.
            theLVI.Name = itemstr(0)
            BigPanel._IconyxPanel.PresetsView.Items.Add(theLVI)
            BigPanel._IconyxPanel.PresetsView.Items.Item("WM").BackColor = Drawing.Color.Lime
        End If


        BigPanel._IconyxPanel.Cursor = Cursors.Default
        BigPanel._IconyxPanel.Enabled = True
        BigPanel.Refresh()

    End Sub

    Private Sub LoadPresetButtonClicked() Handles BigPanel.LoadPresetButton_Clicked
        Dim DebugMode As Boolean = False ' *** Debug Flag***
        Me.Cursor = Cursors.WaitCursor

        Dim Preset As Byte = 0 'Preset should be 0 based, so the last is 9, not 10.
        If Not DebugMode Then
            Try
                If BigPanel._ConnectPanel IsNot Nothing Then
                    ' When several panels are visible, the later check wins: Iconyx over Control
                    ' over Connect. Parse errors are swallowed and keep the last value set.
                    If BigPanel._ConnectPanel.Visible Then Preset = Convert.ToByte(BigPanel._ConnectPanel.LoadPresetUpDown.Value)
                End If

                If BigPanel._ControlPanel IsNot Nothing Then
                    If BigPanel._ControlPanel.Visible Then Preset = Convert.ToByte(BigPanel._ControlPanel.LoadPresetUpDown.Value)
                End If

                If BigPanel._IconyxPanel IsNot Nothing Then
                    If BigPanel._IconyxPanel.Visible Then
                        If BigPanel._IconyxPanel.PresetsView.SelectedItems.Count > 0 Then
                            ' The table number is reduced to its digit, so row 23 gives 3. The
                            ' driver offset is applied later.
                            Preset = Convert.ToByte(Integer.Parse(BigPanel._IconyxPanel.PresetsView.SelectedItems(0).SubItems(0).Text) Mod 10)
                        Else
                            Preset = Convert.ToByte(BigPanel._IconyxPanel.SaveSteeringUpDown.Value Mod 10)
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
        ' The value is forced to 0-9 whatever its source, before any slot offset is added.
        Preset = (Preset Mod 10) '0-based
        Dim myIC As RCData.CICArray = myGroup
        ' This maps the digit to a hardware slot. Hybrid always adds 40, and an unexpected driver
        ' count beeps and keeps the unshifted digit.
        If myIC.ICType.StartsWith("ICL") And myIC.Drivers > 8 Then
            If myIC.RHArray.ArrayTypeStr.Contains("Hybrid") Then
                Preset = Preset + 40
            Else
                Select Case CInt(myIC.Drivers)
                    Case 16
                        Preset = Preset + 10
                    Case 24
                        Preset = Preset + 30
                    Case 32
                        Preset = Preset + 40
                    Case Else
                        Beep()
                End Select
            End If
        End If

        Dim LoadPreset As Boolean = True
        Dim hasSomeData As Boolean = False
        Dim PresetSummary As String = "This preset is partially empty." & vbCrLf & vbCrLf & "Summary:" & vbCrLf
        If Not DebugMode Then
            ' Missing or all-0xFF data counts as not present, and all-zero data as not matching.
            ' Either case blocks a silent load.
            Dim DSPData() As Byte = myIC.PresetDSPData(Preset)
            If DSPData Is Nothing Then
                LoadPreset = False
                PresetSummary = PresetSummary & "DSP data not present, "
            ElseIf DSPData.All(Function(X As Byte) X = CByte("255")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "DSP data not present, "
            ElseIf DSPData.All(Function(X As Byte) X = CByte("0")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "DSP data doesn't match, "
            Else
                hasSomeData = True
                PresetSummary = PresetSummary & "DSP data present, "
            End If

            Dim BeamData() As Byte = myIC.HardwareExtraData(Preset)
            If BeamData Is Nothing Then
                LoadPreset = False
                PresetSummary = PresetSummary & "Beam data not present." & vbCrLf
            ElseIf BeamData.All(Function(X As Byte) X = CByte("255")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "Beam data not present." & vbCrLf
            ElseIf BeamData.All(Function(X As Byte) X = CByte("0")) Then
                LoadPreset = False
                PresetSummary = PresetSummary & "Beam data doesn't match." & vbCrLf
            Else
                hasSomeData = True
                PresetSummary = PresetSummary & "Beam data present." & vbCrLf
            End If
        End If
        PresetSummary = PresetSummary & vbCrLf & "Only data present will be loaded if you proceed. Proceed?"
        If Not LoadPreset And hasSomeData And Not DebugMode Then
            ' DefaultButton2 makes No the default answer.
            LoadPreset = MsgBox(PresetSummary, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + vbMsgBoxSetForeground, "DALROTO").Equals(MsgBoxResult.Yes)
        ElseIf Not LoadPreset And Not hasSomeData And Not DebugMode Then
            MsgBox("This preset is empty. Please select another to load.", vbMsgBoxSetForeground)
        End If
        ' The order check runs even after the prompts above, and its Yes/No answer replaces
        ' LoadPreset, including a No given to the partial-preset question.
        If Not myIC.PresetOrderOK(Preset) Then
            LoadPreset = MsgBox("WARNING: The array order in this preset doesn't match the array order as currently configured. Recalling this preset may cause unintended and unintelligble results. It is recommended to check your current setup before trying again." + vbNewLine + vbNewLine + _
                                               "Are you sure you want to proceed with the new array order?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + vbMsgBoxSetForeground, "ARRAY ORDER MISMATCH").Equals(MsgBoxResult.Yes)
        End If
        If LoadPreset Or DebugMode Then
            ' The recall command runs on a pool thread so the UI thread can keep pumping messages
            ' during the progress loop below.
            ThreadPool.QueueUserWorkItem(Sub() myIC.sendcmd(myIC.GenerateRecallPresetCmd(Preset)))


            Wait(100)
            Dim ProgBar As New DownUpProgress
            Dim wavpreset As Integer = Preset
            ' The shown number differs from the slot for ICL below 30. For example, slot 3 is
            ' shown as 13 and slot 13 as 23.
            If (myIC.ICType.StartsWith("ICL")) And wavpreset < 30 Then wavpreset += 10
            ProgBar.Text = "Loading Preset " & wavpreset.ToString & "..."
            ProgBar.ProgressBar.Value = 0
            ProgBar.Show()
            ' The bar always takes 100 steps of 250 ms, so about 25 seconds, however fast the
            ' device actually finishes.
            For px As Integer = 1 To 100
                Wait(250)
                ProgBar.ProgressBar.Value = px
                ProgBar.Refresh()
                Application.DoEvents()
            Next
            ' This waits with no timeout until PresetLoaded is set. DoEvents keeps the form
            ' painting and lets that flag be set while the loop spins.
            While Not myIC.PresetLoaded
                Application.DoEvents()
            End While
            ' The flag is cleared so the next load waits for its own completion.
            myIC.PresetLoaded = False
            ProgBar.Close()
            Application.DoEvents()


            ' Only the digit is stored. RebuildPresetsTable adds the driver offset again.
            myIC.LastPresetLoaded = Preset Mod 10
            If (myIC.IsNewBoard(0) = False) Then
                'Switch inputs...
                If (myIC.item(0).MainInputSelect.OutSelect(1) = 4) Then
                    myIC.item(0).MainInputSelect.OutSelect(1) = 6
                ElseIf (myIC.item(0).MainInputSelect.OutSelect(1) = 6) Then
                    myIC.item(0).MainInputSelect.OutSelect(1) = 4
                End If
            End If

            myIC.CopyAmpToMe(myIC.item(0))
            If myIC.SevenSegDisplayDefaultOn Then    'enable if on by default
                myIC.EnableSevenSegmentDisplay()
            Else                                     'disable if off by default
                myIC.DisableSevenSegmentDisplay()
            End If
            RebuildPresetsTable()
            BigPanel.SyncPanelToGroup(myIC)
        End If

        If BigPanel._IconyxPanel IsNot Nothing Then
            If BigPanel._IconyxPanel.Visible Then BigPanel._IconyxPanel.PresetsView.Refresh()
        End If

        If _BeamAimingWindow IsNot Nothing Then
            If _BeamAimingWindow.Visible Then
                _BeamAimingWindow.Hide()
                ' The beam window is hidden and reopened through its button handler so it shows
                ' the newly loaded beams.
                BigPanel_BeamButton_Clicked()
            End If
        End If


        Me.Cursor = Cursors.Default

    End Sub

    Private Sub myGroup_ItemAdded(ByRef NewItem As RCData.IAdjustable) Handles myGroup.ItemAdded
        ' Only IC arrays with Iconyx items get device handlers and panel syncs. Other combinations
        ' are ignored.
        If TypeOf myGroup Is RCData.CICArray And TypeOf NewItem Is RCData.IIconyx Then
            AddICHandlers(CType(NewItem, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If

            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If

            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub

    Private Sub myGroup_ItemDeleted(ByRef RemItem As RCData.IAdjustable) Handles myGroup.ItemDeleted
        If TypeOf myGroup Is RCData.CICArray And TypeOf RemItem Is RCData.IIconyx Then
            RemoveICHandlers(CType(RemItem, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If

            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub
    Private Sub myGroup_ItemInserted(ByRef NewItem As RCData.IAdjustable) Handles myGroup.ItemInserted
        If TypeOf myGroup Is RCData.CICArray And TypeOf NewItem Is RCData.IIconyx Then
            AddICHandlers(CType(NewItem, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub

    Private Sub myGroup_ItemReplaced(ByRef OldAmp As RCData.IAmp, ByRef NewAmp As RCData.IAmp) Handles myGroup.ItemReplaced
        If TypeOf myGroup Is RCData.CICArray And TypeOf NewAmp Is RCData.IIconyx And TypeOf OldAmp Is RCData.IIconyx Then
            RemoveICHandlers(CType(OldAmp, RCData.IIconyx))
            AddICHandlers(CType(NewAmp, RCData.IIconyx))
            HandleICAmpHandlers()
            If BigPanel._SupervisePanelIC IsNot Nothing Then
                If BigPanel._SupervisePanelIC.Visible Then
                    BigPanel._SupervisePanelIC.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._IconyxPanel IsNot Nothing Then
                If BigPanel._IconyxPanel.Visible Then
                    BigPanel._IconyxPanel.SyncToGroup(myGroup)
                End If
            End If
            If BigPanel._ControlPanel IsNot Nothing Then
                If BigPanel._ControlPanel.Visible Then
                    BigPanel._ControlPanel.SyncToGroup(myGroup)
                End If
            End If
        End If
    End Sub

    Private Sub AddICHandlers(ByRef newIC As RCData.IIconyx)
        ' Each add is paired with a RemoveICHandlers call on removal or replace. A second add
        ' would double-count ICMetadataFetched and end the refresh wait early.
        AddHandler newIC.ICOpenDriverDataReady, AddressOf ICOpenDriverDataReady
        AddHandler newIC.PresetsMetaDataReady, AddressOf ICMetadataFetched
    End Sub

    Private Sub RemoveICHandlers(ByRef newIC As RCData.IIconyx)
        RemoveHandler newIC.ICOpenDriverDataReady, AddressOf ICOpenDriverDataReady
        RemoveHandler newIC.PresetsMetaDataReady, AddressOf ICMetadataFetched
    End Sub

    ''' <summary>
    ''' The meter, LED, compressor and ducker handlers are removed from every amp and re-added only
    ''' to item 0. Calling this repeatedly never subscribes twice, and the panel only shows the
    ''' first amp.
    ''' </summary>
    Private Sub HandleICAmpHandlers()
        For x As Integer = 0 To myGroup.ObjectCount - 1
            Dim theAmp As RCData.IAmp = myGroup.item(x)
            RemoveHandler theAmp.LEDDataReady, AddressOf LEDDataReady
            RemoveHandler theAmp.InputMeterDataReady, AddressOf UpdateInputMeter
            RemoveHandler theAmp.OutputMeterDataReady, AddressOf UpdateOutputMeter
            RemoveHandler theAmp.CompressorDataReady, AddressOf UpdateCompressor
            RemoveHandler theAmp.DuckerStatusChanged, AddressOf DuckerStatusChanged
            If x = 0 Then
                AddHandler theAmp.LEDDataReady, AddressOf LEDDataReady
                AddHandler theAmp.InputMeterDataReady, AddressOf UpdateInputMeter
                AddHandler theAmp.OutputMeterDataReady, AddressOf UpdateOutputMeter
                AddHandler theAmp.CompressorDataReady, AddressOf UpdateCompressor
                AddHandler theAmp.DuckerStatusChanged, AddressOf DuckerStatusChanged
            End If

        Next
    End Sub

    Private Sub Wait(ByVal theTimeOut As Integer)

        If theTimeOut > 0 Then
            ' This blocks the calling thread for up to theTimeOut ms unless the handle is
            ' signalled. On the UI thread nothing repaints meanwhile. Zero or a negative value
            ' returns at once.
            _waitHandle.WaitOne(theTimeOut, False)
        End If

    End Sub

    Private Sub BigPanel_DeleteAllPresetsButton_Clicked() Handles BigPanel.DeleteAllPresetsButton_Clicked
        If MsgBox("Warning: This will delete all User-Stored Presets! Do you want to proceed?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, Nothing) = MsgBoxResult.Yes Then
            Dim myICArr As RCData.CICArray = myGroup

            myICArr.EnableSevenSegmentDots()

            ' An unlisted ICType leaves this empty, so only the ADC toggle and the table refresh
            ' happen. Slot 0 and every x0 slot are never erased.
            Dim PresetsToDelete() As Byte = {}
            Select Case myICArr.ICType
                Case "ICR", "IC16/8R", "ICSquaredR", "ICSquareR"
                    PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9}
                Case "ICL-FR"
                    If myICArr.MicroCversion = "" Then
                        PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 21, 22, 23, 24, 25, 26, 27, 28, 29}
                    Else
                        ' Substring(1, 4) skips the first character, for example "V2.45" gives
                        ' 2.45, and needs at least five characters. Version 2.45 and later adds
                        ' slots 31-39.
                        Dim cvernum As Double = ParseDouble(myICArr.MicroCversion.Substring(1, 4))
                        If cvernum < 2.45 Then
                            PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 21, 22, 23, 24, 25, 26, 27, 28, 29}
                        Else
                            PresetsToDelete = {1, 2, 3, 4, 5, 6, 7, 8, 9, 11, 12, 13, 14, 15, 16, 17, 18, 19, 21, 22, 23, 24, 25, 26, 27, 28, 29, 31, 32, 33, 34, 35, 36, 37, 38, 39}
                        End If
                    End If
                Case "ICLiveR"
                    If myICArr.MicroCversion = "" Then
                        PresetsToDelete = {4, 5, 6, 7, 8, 9, 14, 15, 16, 17, 18, 19, 24, 25, 26, 27, 28, 29}
                    Else
                        Dim cvernum As Double = ParseDouble(myICArr.MicroCversion.Substring(1, 4))
                        If cvernum < 2.45 Then
                            PresetsToDelete = {4, 5, 6, 7, 8, 9, 14, 15, 16, 17, 18, 19, 24, 25, 26, 27, 28, 29}
                        Else
                            PresetsToDelete = {4, 5, 6, 7, 8, 9, 14, 15, 16, 17, 18, 19, 24, 25, 26, 27, 28, 29, 31, 32, 33, 34, 35, 36, 37, 38, 39}
                        End If
                    End If

            End Select

            Dim theProgressForm As New DownUpProgress
            theProgressForm.Text = "Deleting Presets..."
            theProgressForm.TaskLabel.Text = "Deleting All User Presets"
            theProgressForm.ProgressBar.Value = 0
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            theProgressForm.Show(Me)
            Application.DoEvents()
            ' The ADC is disabled for the whole erase loop and re-enabled only after it.
            myICArr.DisableADC()
            For x As Integer = 0 To PresetsToDelete.Length - 1
                Dim preset As Byte = PresetsToDelete(x)
                myICArr.EraseDSPSector(preset)
                myICArr.EraseFIRSector(preset)
                Wait(300)
                ' For example, the 9th of 27 slots gives 9 / 27 * 100, which rounds to 33.
                theProgressForm.ProgressBar.Value = CInt((x + 1) / PresetsToDelete.Length * 100)
                Application.DoEvents()
            Next
            myICArr.EnableADC()

            Wait(300)

            theProgressForm.Close()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            theProgressForm.Dispose()
            ' The table is re-read from the device so erased slots show as empty.
            RefreshPresetsTableButtonClicked()
        End If
    End Sub

    Private Sub BigPanel_DeletePresetButton_Clicked() Handles BigPanel.DeletePresetButton_Clicked
        Me.Cursor = Cursors.WaitCursor
        ' This needs a selected row. SelectedItems(0) throws when nothing is selected.
        Dim thePreset As Byte = Convert.ToByte(Integer.Parse(BigPanel._IconyxPanel.PresetsView.SelectedItems(0).SubItems(0).Text))

        Dim myIC As RCData.CICArray = myGroup

        ' Any x0 slot is protected, and on ICLive so are digits 1-3 below slot 30. This matches
        ' the ICLiveR delete-all list, which starts at 4.
        If thePreset Mod 10 = 0 Or (myIC.ICType.StartsWith("ICLive") And (thePreset Mod 10) < 4 And thePreset < 30) Then
            MsgBox("You are not allowed to delete this preset.", MsgBoxStyle.OkOnly, Nothing)
            Me.Cursor = Cursors.Default
        Else
            thePreset = thePreset Mod 10
            ' This uses the same driver-count offsets as loading, but with no Hybrid case. Any
            ' other driver count leaves the slot unshifted.
            If myIC.ICType.StartsWith("ICL") And myIC.Drivers > 8 Then
                Select Case CInt(myIC.Drivers)
                    Case 16
                        thePreset = thePreset + 10
                    Case 24
                        thePreset = thePreset + 30
                    Case 32
                        thePreset = thePreset + 40
                End Select
            End If

            myIC.DisableADC()
            myIC.EraseDSPSector(thePreset)
            myIC.EraseFIRSector(thePreset)
            'Temp fix to remove ICLIVE wav file presets....
            If thePreset >= 10 And thePreset < 30 Then
                myIC.EraseDSPSector(thePreset + 10)
                myIC.EraseFIRSector(thePreset + 10)
            End If
            myIC.EnableADC()

            Dim wavpreset As Integer = thePreset
            If (myIC.ICType.StartsWith("ICL")) And wavpreset < 30 Then wavpreset = wavpreset + 10
            MsgBox("Preset " & wavpreset.ToString & " has been deleted.")

            BigPanel._IconyxPanel.PresetsView.Items.Remove(BigPanel._IconyxPanel.PresetsView.SelectedItems(0))
            Dim theLVI As New System.Windows.Forms.ListViewItem(New String() {wavpreset, "", "No Data.", "N"})
            ' The replacement row goes back at index thePreset Mod 10, which relies on table rows
            ' being ordered by digit from 0.
            BigPanel._IconyxPanel.PresetsView.Items.Insert(thePreset Mod 10, theLVI)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ICMetadataFetched()
        ' Each amp raises this once per metadata fetch. RefreshPresetsTableButtonClicked compares
        ' the count with GetTotalAmps.
        metadataFetched += 1
    End Sub

    Private Sub RefreshPresetsTableButtonClicked() Handles BigPanel.RefreshPresetTableButton_Clicked
        ' The refresh can arrive off the UI thread, so it is marshalled to the form's thread
        ' before any control is touched.
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf RefreshPresetsTableButtonClicked), Nothing)
        Else


            Application.DoEvents()

            Try
                BigPanel._IconyxPanel.Cursor = Cursors.WaitCursor
                ' Input stays disabled until RebuildPresetsTable calls EnableInput.
                BigPanel.DisableInput()
                BigPanel._IconyxPanel.PresetsView.Items.Clear()
                BigPanel._IconyxPanel.Refresh()

                ' This must be reset before the fetch starts, otherwise late events from an
                ' earlier refresh would count toward this one.
                metadataFetched = 0
                ' Dead or virtual groups skip the device fetch, so the table is rebuilt from
                ' metadata already held.
                If CType(myGroup, RCData.CICArray).Alive And Not myGroup.HasVirtual Then
                    CType(myGroup, RCData.CICArray).RefreshPresetsRawMetaData()
                    Dim startTime As Date = Date.Now
                    ' The loop polls once a second until every amp has reported metadata or two
                    ' minutes have passed.
                    While metadataFetched < myGroup.GetTotalAmps And CInt((Date.Now - startTime).Minutes) < 2
                        Wait(1000)
                    End While
                End If
                RebuildPresetsTable()
            Catch ex As Exception

            End Try
        End If

    End Sub

End Class
