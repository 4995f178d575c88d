Imports BeamWare2
Imports BeamWare2.Objects
Imports RCData


Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Iconyx presets"


    Private Sub RebuildPresetsTable()
        If (Me.BigPanel._IconyxPanel Is Nothing) Then
            Exit Sub
        End If
        Dim Iconyx As IIconyx = Me.myAmp
        Dim items As New List(Of System.Windows.Forms.ListViewItem)
        For Each preset As String() In Iconyx.PresetsMetadata
            Dim lvi As New System.Windows.Forms.ListViewItem(preset)
            lvi.Name = preset(0)
            items.Add(lvi)
        Next
        If Me.BigPanel._IconyxPanel.PresetsView.Items.Count <> 0 Then
            Me.BigPanel._IconyxPanel.PresetsView.Items.Clear()
        End If
        Me.BigPanel._IconyxPanel.PresetsView.Items.AddRange(items.ToArray)

        'Color the current preset cell
        If (Iconyx.SevenSegDotsOn = False) Then
            Dim tmpPresetNum As Byte = Iconyx.LastPresetLoaded
            ' 0xFF means no last loaded preset is recorded, so the digit shown on the display is
            ' used instead.
            If tmpPresetNum = &HFF Then
                tmpPresetNum = CByte(Iconyx.CurrentSevenSegmentDigit)
            End If
            If Me.myAmp.UnitModel.Contains("ICL") Then
                ' ICL presets are keyed with an offset of 10 per group of 8 drivers. For example,
                ' 16 drivers and digit 3 give key 23.
                tmpPresetNum = CByte(tmpPresetNum + 10 * Iconyx.Drivers / 8)
            End If
            If Me.BigPanel._IconyxPanel.PresetsView.Items.ContainsKey(tmpPresetNum.ToString) Then
                Me.BigPanel._IconyxPanel.PresetsView.Items.Item(tmpPresetNum.ToString).BackColor = Color.Lime
            End If
        Else
            'If 7seg dots on use the last data written to force adjustbles on window to color the row
            Dim tmpSevSegDat As Byte() = Iconyx.HardwareData(0)
            Dim tmpSevSegExtraDat As Byte() = Iconyx.HardwareExtraData(0)
            Dim newLVart As New List(Of String)

            newLVart.Add("WM")
            'Flag the from LastLoaded variable
            If Not tmpSevSegExtraDat.All(Function(b2) b2 = 255) And Not tmpSevSegExtraDat.All(Function(b2) b2 = 0) Then
                newLVart.Add("Device is changed from last loaded preset.")
            Else
                newLVart.Add("")
            End If
            '
            'beamctr, steer, Lvl
            If Not tmpSevSegDat.All(Function(b) b = 255) And Not tmpSevSegDat.All(Function(b) b = 0) Then
                Dim tmpData As New BeamWare2.Communication.RHColumnData(tmpSevSegDat)
                If (tmpData IsNot Nothing) Then
                    If (tmpData.lobes IsNot Nothing) Then
                        If tmpData.lobes.Count <> 0 Then
                            Dim lobeString As String = ""
                            For Each lobe As BeamWare2.Communication.RHColumnDataLobe In tmpData.lobes
                                If lobeString <> "" Then
                                    lobeString &= ", "
                                End If
                                ' BeamCenter is shown 1-based.
                                lobeString = lobeString & "(C: " & (lobe.BeamCenter + 1).ToString & ", S: " & lobe.Degrees & "°, O: " & lobe.LobeSize & "°, " & lobe.RelativeLevel & "dB)"
                            Next
                            newLVart.Add(lobeString)
                        Else
                            newLVart.Add("No Steering.")
                        End If
                    Else
                        newLVart.Add("")
                    End If
                End If
            Else
                newLVart.Add("No Data.")
            End If

            newLVart.Add("Y")
            Dim lvi As New System.Windows.Forms.ListViewItem(newLVart.ToArray)
            lvi.Name = newLVart(0)
            Me.BigPanel._IconyxPanel.PresetsView.Items.Add(lvi)

            Me.BigPanel._IconyxPanel.PresetsView.Items.Item("WM").BackColor = Color.Lime
        End If
        Me.BigPanel._IconyxPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BigPanel._IconyxPanel.Enabled = True
        Me.BigPanel.Refresh()
    End Sub

    Private Sub ImportPresetsFromFileClicked() Handles BigPanel.ImportPresetsFromFileClicked
        Dim dlg As New System.Windows.Forms.OpenFileDialog
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.Title = "Select a project file..."
        dlg.Filter = "DALROTO Presets (rpx)|*.rpx"
        If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Try
                ' Load the file to the XML reader.
                Dim xTR As New System.Xml.XmlTextReader(dlg.FileName)
                ' With no resolver, DTDs and external entities named in the file are not fetched.
                xTR.XmlResolver = Nothing
                ' Create a new DOC object
                Dim importDoc As New System.Xml.XmlDocument
                ' Load the reader to the DOC object.
                importDoc.Load(xTR)
                Me.ImportPresets(importDoc)
            Catch ex As Exception
                ' A file that cannot be read or parsed ends here with no message, and nothing is
                ' written to the device.
                Dim msg As String = ex.Message
            End Try
        End If
    End Sub

    ''' <summary>
    ''' With no document, the device's own model, drivers, DSP version and raw preset data are used,
    ''' so the checks pass and the stored presets are written back.
    ''' </summary>
    Public Sub ImportPresets(ByRef importDoc As System.Xml.XmlDocument)
        Dim waitBox As New DownUpProgress
        Try
            Dim Iconyx As RCData.IIconyx = myAmp
            Iconyx.Steering = True

            Dim mainRoot As System.Xml.XmlNode = Nothing

            Dim importModel As String = String.Empty
            Dim importDrivers As Integer = 0
            Dim importDSPVers As Double = 0

            If importDoc IsNot Nothing Then
                mainRoot = importDoc.Item("presets")
                importModel = Me.FetchAttribute(mainRoot, "model")
                ' CInt and CDbl throw on a missing attribute, since FetchAttribute returns "". The
                ' outer Catch then ends the import.
                importDrivers = CInt(Me.FetchAttribute(mainRoot, "drivers"))
                importDSPVers = CDbl(Me.FetchAttribute(mainRoot, "dsp"))
            Else
                importModel = myAmp.AmpModel
                importDrivers = Iconyx.Drivers
                ' The first character is skipped and the next four are read as the version. For
                ' example, "V2.41" gives 2.41.
                importDSPVers = CDbl(myAmp.DSPversion.Substring(1, 4))
                CType(Iconyx, RCData.CIconyx).ReadModel()
            End If

            'Verify the import file is for this model of Iconyx
            If Not myAmp.AmpModel = importModel Then
                MsgBox("This file was not created for this model of amplifier.")
                Exit Sub
            End If
            'Verify the Iconyx has the same number of drivers as the file setup
            If Not importDrivers = Iconyx.Drivers And Not myAmp.AmpModel.Contains("ICL") Then
                MsgBox("This file was created for a different size of array.")
                Exit Sub
            End If

            'Verify the import file DSP version if the same family as the amplifier
            Dim compVers As Double = CDbl(myAmp.DSPversion.Substring(1, 4))
            Dim DSPCompatable As Boolean = True
            ' And binds tighter than Or, so each test rejects a pair of versions on opposite sides
            ' of one boundary. Versions must share a band out of below 2, 2 to 2.3, 2.3 to 2.4,
            ' 2.4 to 2.5, 2.5 to 3, and 3 and up. For example, 2.41 with 2.45 passes, but 2.29
            ' with 2.31 fails.
            If compVers < 2 And importDSPVers >= 2 Or compVers >= 2 And importDSPVers < 2 Then
                DSPCompatable = False
            ElseIf compVers < 2.3 And importDSPVers >= 2.3 Or compVers >= 2.3 And importDSPVers < 2.3 Then
                DSPCompatable = False
            ElseIf compVers < 2.4 And importDSPVers >= 2.4 Or compVers >= 2.4 And importDSPVers < 2.4 Then
                DSPCompatable = False
            ElseIf compVers < 2.5 And importDSPVers >= 2.5 Or compVers >= 2.5 And importDSPVers < 2.5 Then
                DSPCompatable = False
            ElseIf compVers < 3 And importDSPVers >= 3 Or compVers >= 3 And importDSPVers < 3 Then
                DSPCompatable = False
            End If
            If Not DSPCompatable Then
                MsgBox("The DSP presets contained in this file (v" & importDSPVers.ToString("0.00") & ") are incompatible with the DSP version on your amplifier (v" & compVers.ToString("0.00") & ").")
                Exit Sub
            End If

            waitBox.Text = "Importing Presets..."
            waitBox.TaskLabel.Text = "Reading Presets From File..."
            waitBox.Show(Me)

            Dim presets As New List(Of RCData.IIconyx.PresetData)
            If importDoc IsNot Nothing Then
                'Read in the preset data from the file for the current iconyx
                Dim cntr As New Integer
                cntr = 1
                For Each child As System.Xml.XmlNode In mainRoot.ChildNodes
                    ' The percentage counts every child node, not just presets. For example, the
                    ' first of 4 children gives 25.
                    waitBox.ProgressBar.Value = CInt((100 * cntr) / mainRoot.ChildNodes.Count)
                    ' DoEvents keeps the wait box painting while this loop runs on the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    If child.Name = "preset" Then
                        Dim fullPreset As New RCData.IIconyx.PresetData
                        fullPreset.FIRMetaData = New List(Of Byte())
                        fullPreset.DSPData = New List(Of Byte())

                        ' This reading loop is outside the per-preset Try. A bad value here, such
                        ' as an empty location, aborts the import before any sector is erased.
                        fullPreset.MemoryLocation = CByte(Me.FetchValue(child, "location"))
                        ' The order of the FIR blocks matters. Block 0 holds the talkback lobes,
                        ' block 1 goes to ApplyBW1ExtraData and block 2 to DecodeFP.
                        fullPreset.FIRMetaData.Add(Me.FetchBytes(Me.FetchValue(child, "hwdata1")))
                        fullPreset.FIRMetaData.Add(Me.FetchBytes(Me.FetchValue(child, "hwdata2")))
                        fullPreset.FIRMetaData.Add(Me.FetchBytes(Me.FetchValue(child, "hwdata3")))

                        ' The list position of each DSP block becomes its block number in
                        ' WriteDSPDataBlock, so the five must stay in this order.
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata1")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata2")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata3")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata4")))
                        fullPreset.DSPData.Add(Me.FetchBytes(Me.FetchValue(child, "dspdata5")))
                        presets.Add(fullPreset)
                    End If
                    cntr += 1
                Next
            Else
                presets = Iconyx.PresetsRawMetadata
            End If

            For Each preset As RCData.IIconyx.PresetData In presets
                ' A failure on one preset moves on to the next one.
                Try
                    'Erase the preset sector(s)
                    If preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                        waitBox.TaskLabel.Text = "Erasing Preset " & (preset.MemoryLocation + 10).ToString & " Memory..."
                    Else
                        waitBox.TaskLabel.Text = "Erasing Preset " & preset.MemoryLocation.ToString & " Memory..."
                    End If
                    waitBox.ProgressBar.Value = 0
                    System.Windows.Forms.Application.DoEvents()
                    ' There is one channel per group of 8 drivers. For example, 24 drivers give
                    ' indexes 0 to 2.
                    For chIndx As Byte = 0 To CByte((Iconyx.Drivers / 8) - 1)
                        ' The ADC is off while this channel's sectors are erased and back on
                        ' before the next channel.
                        Me.myAmp.CommController.IconyxComm.DisableADC(Me.myAmp.MACAddress(0), chIndx)
                        Me.myAmp.CommController.IconyxComm.EraseDSPSector(Me.myAmp.MACAddress(0), chIndx, preset.MemoryLocation)
                        Me.myAmp.CommController.IconyxComm.EraseFIRSector(Me.myAmp.MACAddress(0), chIndx, preset.MemoryLocation, False)
                        If preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                            ' The progress bar shows the half step after the primary sector is
                            ' erased.
                            waitBox.ProgressBar.Value = CInt((((chIndx + 0.5) / (Iconyx.Drivers / 8)) * 100))
                            System.Windows.Forms.Application.DoEvents()
                            Me.myAmp.CommController.IconyxComm.EraseDSPSector(Me.myAmp.MACAddress(0), chIndx, CByte(preset.MemoryLocation + 10))
                            Me.myAmp.CommController.IconyxComm.EraseFIRSector(Me.myAmp.MACAddress(0), chIndx, CByte(preset.MemoryLocation + 10), False)
                        End If
                        Me.myAmp.CommController.IconyxComm.EnableADC(Me.myAmp.MACAddress(0), chIndx)
                        waitBox.ProgressBar.Value = CInt((((chIndx + 1) / (Iconyx.Drivers / 8)) * 100))
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    'Write the DSP data
                    If Not preset.DSPData(0).All(Function(b) b = 255) Then
                        If preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                            waitBox.TaskLabel.Text = "Applying Preset " & (preset.MemoryLocation + 10).ToString & " DSP Data..."
                        Else
                            waitBox.TaskLabel.Text = "Applying Preset " & preset.MemoryLocation.ToString & " DSP Data..."
                        End If
                        waitBox.ProgressBar.Value = 0
                        System.Windows.Forms.Application.DoEvents()
                        For Each dataset As Byte() In preset.DSPData
                            For chIndx As Byte = CByte(0) To CByte((Iconyx.Drivers / 8) - 1)
                                ' Arrays compare by reference, so IndexOf finds each block's own
                                ' position even when two blocks hold the same bytes.
                                Me.myAmp.CommController.IconyxComm.WriteDSPDataBlock(Me.myAmp.MACAddress(0), chIndx, preset.MemoryLocation, CByte(preset.DSPData.IndexOf(dataset)), dataset)
                                'Convert '06h to '47h
                                If myAmp.AmpModel.Contains("ICL") And preset.MemoryLocation > 9 And preset.MemoryLocation < 30 Then
                                    Me.myAmp.CommController.IconyxComm.WriteDSPDataBlock(Me.myAmp.MACAddress(0), chIndx, CByte(preset.MemoryLocation + 10), CByte(preset.DSPData.IndexOf(dataset)), dataset)
                                End If
                                ' For example, with 5 blocks and 16 drivers, block 1 on channel 0
                                ' gives (2 + 0 + 1) / 10 = 30%.
                                waitBox.ProgressBar.Value = CInt((((preset.DSPData.IndexOf(dataset) * Iconyx.Drivers / 8) + chIndx + 1) / (preset.DSPData.Count * Iconyx.Drivers / 8)) * 100)
                                System.Windows.Forms.Application.DoEvents()
                            Next
                        Next
                    End If

                    'Write the FIR data
                    If Not preset.FIRMetaData(0).All(Function(b) b = 255) Then
                        ' The window is created once, so the handler is attached only once.
                        If Me._BeamAimingWindow Is Nothing Then
                            Me._BeamAimingWindow = New BeamAimingWindow
                            AddHandler Me._BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf ShowOptionWindow
                            BeamWare1.LineArrayApplication.DisableCalculations = False
                        End If
                        Dim waitBox2 As New DownUpProgress
                        ' The title shows location Mod 10. For example, 23 shows as "3".
                        waitBox2.Text = "Writing Preset " & (preset.MemoryLocation Mod 10).ToString & ""
                        AddHandler waitBox2.worker.DoWork, _
                                   Sub(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
                                   End Sub

                        'Read in existing talkback
                        Dim talkBackLobes As New BeamWare2.Communication.RHColumnData(preset.FIRMetaData(0))
                        talkBackLobes.ArrayLabel = CType(Me.myAmp, IAdjustable).Name
                        ' FP data is decoded only when a third block exists and is not erased.
                        If preset.FIRMetaData.Count > 2 Then
                            If Not preset.FIRMetaData(2).All(Function(b) b = 255) Then
                                talkBackLobes.DecodeFP(preset.FIRMetaData(2))
                            End If
                        End If
                        Iconyx.RHArray.UpdateFromHardware(talkBackLobes)
                        Iconyx.ApplyBW1ExtraData(preset.FIRMetaData(1))
                        Iconyx.RHArray.Description = CType(Me.myAmp, IAdjustable).Name
                        ' The hex digits after the first four characters become the ID. For
                        ' example, "0001A2B3C4" gives 0xA2B3C4.
                        Iconyx.RHArray.ID = Convert.ToUInt32(Me.myAmp.MACAddress(0).Substring(4), 16)
                        Iconyx.EncodeBW1ExtraData()

                        'Write the data in Firmware V205 and above
                        Dim presetColumns As New List(Of RHColumn)
                        ' Columns are 1-based in PosInArray, while DIPOrder is indexed from 0.
                        For indx As Integer = 1 To CInt(Iconyx.Drivers / 8)
                            Dim newColumn As New RHColumn(New RHProject)
                            newColumn.Array = Iconyx.RHArray
                            'Use the Array.Cache.Drivers, and DIP_Order dictionary to populate 'HardwareID' (ID# entered in the DipSwitches for Combiner and Class B)
                            newColumn.HardwareID = Iconyx.DIPOrder(indx - 1)
                            newColumn.PosInArray = indx
                            presetColumns.Add(newColumn)
                        Next

                        Dim Firm204or205 As Boolean = False
                        Try
                            ' If the version cannot be parsed, the flag stays False.
                            Firm204or205 = GlobalFunctions.ParseDouble(myAmp.MicroCversion.Substring(1, 4)) > 2.49
                        Catch ex As Exception
                        End Try
                        Dim Firm3xxOrGreater As Boolean = False
                        Try
                            Firm3xxOrGreater = GlobalFunctions.ParseDouble(myAmp.MicroCversion.Substring(1, 4)) >= 4
                        Catch ex As Exception
                        End Try
                        waitBox2.worker.RunWorkerAsync(New Object() {preset.MemoryLocation, presetColumns, Firm204or205, Firm3xxOrGreater, False})
                        ' ShowDialog blocks, so presets are written one at a time.
                        waitBox2.ShowDialog(Me)
                    End If
                Catch ex As Exception

                End Try
            Next
            Iconyx.Steering = False
        Catch ex As Exception

        End Try
        waitBox.Close()
        ' The table is refreshed after the loop even if an exception was caught.
        RefreshPresetsTableButtonClicked()
    End Sub

    ''' <summary>
    ''' Returns "" when the element or its text is missing.
    ''' </summary>
    Private Function FetchValue(ByVal searchRoot As System.Xml.XmlNode, ByVal itemName As String) As String
        Dim rootElement As System.Xml.XmlElement = searchRoot.Item(itemName)
        Dim itemVal As String = ""
        Try
            itemVal = rootElement.FirstChild.Value
        Catch ex As Exception
            itemVal = ""
        End Try
        Return itemVal
    End Function

    ''' <summary>
    ''' Returns "" when the attribute is missing.
    ''' </summary>
    Private Function FetchAttribute(ByVal node As System.Xml.XmlNode, ByVal itemName As String) As String
        Dim rootElement As System.Xml.XmlAttribute = node.Attributes.Item(itemName)
        Dim itemVal As String = ""
        Try
            itemVal = rootElement.FirstChild.Value
        Catch ex As Exception
            itemVal = ""
        End Try
        Return itemVal
    End Function

    ''' <summary>
    ''' Each pair of hex digits becomes one byte, and a lone trailing digit is dropped. For example,
    ''' "0AFF1" gives {&amp;H0A, &amp;HFF}, and "" gives an empty array. A non-hex pair throws.
    ''' </summary>
    Private Function FetchBytes(ByVal byteString As String) As Byte()
        Dim val As New List(Of Byte)
        For indx As Integer = 0 To byteString.Length - 2 Step 2
            val.Add(Convert.ToByte(byteString.Substring(indx, 2), 16))
        Next
        Return val.ToArray
    End Function


    Private Sub ExportPresetsFromFileClicked() Handles BigPanel.ExportPresetsToFileClicked
        Dim Iconyx As RCData.IIconyx = Me.myAmp
        Dim dlg As New PasteSelectMenu
        dlg.SetForExport(Me.myAmp.AmpModel.Contains("ICL"))
        dlg.ShowDialog()
        If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Dim saver As New System.Windows.Forms.SaveFileDialog()
            saver.CheckPathExists = True
            saver.DefaultExt = "rpx"
            saver.Title = "Save settings to file..."
            saver.Filter = "DALROTO Presets (rpx)|*.rpx"
            If saver.ShowDialog() = DialogResult.OK Then
                Try
                    Dim xTW As New System.Xml.XmlTextWriter(saver.FileName, System.Text.Encoding.UTF8)
                    xTW.Formatting = System.Xml.Formatting.Indented
                    xTW.Indentation = 2

                    Dim presetsToSave As New List(Of RCData.IIconyx.PresetData)
                    ' Sorting by TabIndex sets the order in which presets are written to the file.
                    Dim allControls As List(Of System.Windows.Forms.Control) = (From c As System.Windows.Forms.Control In dlg.Iconyx.Controls.Cast(Of System.Windows.Forms.Control)() Order By c.TabIndex Ascending).ToList
                    Dim newDownload As Boolean = False
                    ' A first pass checks whether any checked location is missing from the cached
                    ' raw data. If one is, the data is downloaded once before saving.
                    For Each iconyxCheckBox As System.Windows.Forms.CheckBox In allControls
                        If iconyxCheckBox.Checked Then
                            Dim isDataLoaded As Boolean = False
                            For Each preset As RCData.IIconyx.PresetData In Iconyx.PresetsRawMetadata
                                ' The characters after index 11 of the checkbox name are the
                                ' memory location number.
                                If CInt(iconyxCheckBox.Name.Substring(11)) = preset.MemoryLocation Then
                                    isDataLoaded = True
                                    Exit For
                                End If
                            Next
                            If Not isDataLoaded Then
                                newDownload = True
                                Exit For
                            End If
                        End If
                    Next
                    If newDownload Then
                        Dim NewDownloadMsgBox As New DownUpProgress
                        NewDownloadMsgBox.Text = "Retrieving Preset Data..."
                        NewDownloadMsgBox.TaskLabel.Text = "Please wait, retrieving preset data..."
                        NewDownloadMsgBox.ProgressBar.Visible = False
                        Me.Cursor = Cursors.WaitCursor
                        NewDownloadMsgBox.Show(Me)
                        ' The download runs on the UI thread, so the message box is shown first
                        ' and closed when it finishes.
                        Iconyx.RefreshPresetsRawMetaData(True)
                        NewDownloadMsgBox.Close()
                        Me.Cursor = Cursors.Default
                    End If
                    For Each iconyxCheckBox As System.Windows.Forms.CheckBox In allControls
                        If iconyxCheckBox.Checked Then
                            For Each preset As RCData.IIconyx.PresetData In Iconyx.PresetsRawMetadata
                                ' Locations that are multiples of 10 are never exported.
                                If CInt(iconyxCheckBox.Name.Substring(11)) = preset.MemoryLocation And Not CInt(iconyxCheckBox.Name.Substring(11)) Mod 10 = 0 Then
                                    ' The low 5 bits of byte 6 of the talkback data must equal the
                                    ' current array type. For example, 0x23 And 0x1F = 3.
                                    If (preset.FIRMetaData(0)(6) And &H1F) = Iconyx.RHArray.ArrayType Then
                                        presetsToSave.Add(preset)
                                    Else
                                        MsgBox("Preset " & iconyxCheckBox.Name.Substring(11) & " cannot be exported.")
                                    End If
                                End If
                            Next
                        End If
                    Next

                    CType(Me.myAmp, RCData.IIconyx).ExportPresets(xTW, presetsToSave.ToArray())
                    ' Close flushes the XML to the file.
                    xTW.Close()
                Catch ex As Exception
                    Dim msg As String = ex.Message
                End Try
            End If
        End If
    End Sub
#End Region

End Class
