Option Strict Off
Option Explicit On

Imports BeamWare2.CommonFunctions
Imports System.Xml
Partial Public Class Group
	Inherits SystemGroupItem

    Private Sub BigPanel_ResetButtonButton_Clicked() Handles BigPanel.ResetButtonButton_Clicked
        Dim firmware As Double = 0
        ' Every amplifier must report a microcontroller version of 2.3 or later. Otherwise the
        ' reset ends silently before any prompt.
        For ObjectInGroup As Integer = 0 To myGroup.ObjectCount - 1
            Dim CurrentAmp As RCData.IAmp = myGroup.Item(ObjectInGroup)
            If CurrentAmp.MicroCversion.Length = 0 Then 'No reported microcontroller version?
                Exit Sub
            ElseIf GlobalFunctions.TryParseDouble(CurrentAmp.MicroCversion.Substring(1, 4), firmware) Then 'Does the microcontroller version used new device reset features?
                If firmware < 2.3 Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        Next ObjectInGroup

        Dim theEvent As Integer = MsgBox("This will reset all DSP parameters and return the device to Preset 0. No user presets will be deleted. Continue?", MsgBoxStyle.YesNo)
        If theEvent = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            With myGroup
                Dim AoA As RCData.CICArray = myGroup
                Dim aProgress As New DownUpProgress

                aProgress.Text = "Resetting your device..."
                aProgress.TaskLabel.Text = "Resetting Array..."

                SyncingStart()

                AoA.EraseSavedData(0)

                Wait(100) 'Small delay between commands.

                aProgress.Show()
                aProgress.Refresh()
                System.Windows.Forms.Application.DoEvents()

                Dim I As Integer
                ' Errors while updating the progress form are ignored, so the full wait always
                ' runs.
                On Error Resume Next
                ' 21 passes of 2000 ms is about 42 s. I * 5 runs from 0 to 100, so the bar is full
                ' on the last pass.
                For I = 0 To 20 '10 seconds
                    Wait(2000)
                    aProgress.ProgressBar.Value = I * 5
                    aProgress.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next I
                aProgress.Close()

                ' Normal error handling is restored before the preset load.
                On Error GoTo 0
                SyncingStart()

                AoA.LoadPreset(0)

                Wait(100) 'Small delay between commands.

                Dim aBootProgress As New DownUpProgress
                aBootProgress.Text = "Loading Factory Preset..."
                aBootProgress.ProgressBar.Value = 0
                aBootProgress.Show()
                On Error Resume Next
                For I = 1 To 100
                    Wait(250)
                    aBootProgress.ProgressBar.Value = I
                    aBootProgress.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next I
                aBootProgress.Close()
                AoA.LastPresetLoaded = 0

                ' The display is returned to the array's default state after the reset.
                If AoA.SevenSegDisplayDefaultOn Then
                    AoA.EnableSevenSegmentDisplay()
                Else
                    AoA.DisableSevenSegmentDisplay()
                End If
                ' Only a panel that exists and is visible is synced.
                If Not BigPanel._IconyxPanel Is Nothing Then If BigPanel._IconyxPanel.Visible = True Then BigPanel._IconyxPanel.SyncToGroup(AoA)
                Me.Cursor = Cursors.Default
                ' Undoes the disable done at the start of the reset. It is only reached when the
                ' user chooses Yes.
                Me.Enabled = True
            End With
        End If

    End Sub
    Private Sub BigPanel_LockButtonsButton_Clicked(ByVal LockButtons As Boolean) Handles BigPanel.LockButtonsButton_Clicked
        If LockButtons Then
            myGroup.SendLockButtons()
        Else
            myGroup.SendUnlockButtons()
        End If

    End Sub
    ''' <summary>
    ''' myGroup must be a CICArray here, as in the other handlers.
    ''' </summary>
    Private Sub BigPanel_SevenSegButton_Clicked(ByVal SevenSegOn As Boolean) Handles BigPanel.SevenSegButton_Clicked
        If SevenSegOn Then
            CType(myGroup, RCData.CICArray).EnableSevenSegmentDisplay()
        Else
            CType(myGroup, RCData.CICArray).DisableSevenSegmentDisplay()
        End If
    End Sub
    Private Sub ImportPresetsFromFileClicked() Handles BigPanel.ImportPresetsFromFileClicked
        Dim OpenProjectDialog As New OpenFileDialog

        OpenProjectDialog.CheckFileExists = True
        OpenProjectDialog.CheckPathExists = True
        OpenProjectDialog.Title = "Select a project file..."
        OpenProjectDialog.Filter = "DALROTO Presets (rpx)|*.rpx"

        If OpenProjectDialog.ShowDialog() = DialogResult.OK Then
            Try
                Dim ProjectReader As New XmlTextReader(OpenProjectDialog.FileName)
                ' No external DTDs or entities are resolved while loading the file.
                ProjectReader.XmlResolver = Nothing
                Dim ProjectDocument As New XmlDocument

                ' Any read or parse error ends the import without a message.
                ProjectDocument.Load(ProjectReader)
                ImportPresets(ProjectDocument)
            Catch exception As Exception
                Dim msg As String = exception.Message
            End Try
        End If
    End Sub
    ''' <summary>
    ''' A Nothing document means the presets already read from the device are written back to it.
    ''' </summary>
    Public Sub ImportPresets(ByRef importDoc As XmlDocument)
        Dim CommProgress As New DownUpProgress()
        Try
            Dim AoA As RCData.CICArray = myGroup
            AoA.Steering = True
            Dim root As XmlNode = Nothing
            Dim filecph As String = String.Empty
            Dim filedriver As Integer = 0
            Dim fileDSPVersion As Double = 0
            If Not importDoc Is Nothing Then
                root = importDoc("presets")
                filecph = FetchAttribute(root, "model")
                filedriver = FetchAttribute(root, "drivers")
                ' A missing dsp or drivers attribute gives an empty string. It fails conversion to
                ' a number and ends the import in the outer Catch with no message.
                fileDSPVersion = FetchAttribute(root, "dsp")
            Else
                filecph = AoA.ICType
                filedriver = AoA.Drivers
                ' With no document, the device's own model, drivers and DSP version are used, so
                ' the checks below always pass and its own presets are rewritten.
                fileDSPVersion = AoA.DSPVersion.Substring(1, 4)
                AoA.ReadModel()
            End If

            If Not AoA.ICType = filecph Then
                MsgBox("This file was not created for this model of amplifier.")
                Exit Sub
            ElseIf Not filedriver = AoA.Drivers And Not AoA.ICType.Contains("ICL") Then
                MsgBox("This file was created for a different size of array.")
                Exit Sub
            End If

            Dim deviceDSP As Double = AoA.DSPVersion.Substring(1, 4)
            Dim isCompatible As Boolean = True

            ' File and device must be on the same side of DSP 2.0. For example, a device at 1.9
            ' rejects a file from 2.1.
            If (deviceDSP < 2.0 And fileDSPVersion >= 2.0) Or (deviceDSP >= 2.0 And fileDSPVersion < 2.0) Then
                isCompatible = False
            End If

            ' Select Case True applies only the first matching case, so an ICL type is never
            ' checked against the ICR/16-8 rule.
            Select Case True
                Case AoA.ICType.Contains("ICL")
                    ' ICL models must also agree across 2.3 and 2.4.
                    If (deviceDSP < 2.3 And fileDSPVersion >= 2.3) Or (deviceDSP >= 2.3 And fileDSPVersion < 2.3) Then
                        isCompatible = False
                    ElseIf (deviceDSP < 2.4 And fileDSPVersion >= 2.4) Or (deviceDSP >= 2.4 And fileDSPVersion < 2.4) Then
                        isCompatible = False
                    End If
                Case AoA.ICType.StartsWith("ICR") Or AoA.ICType.Contains("16/8")
                    If (deviceDSP < 2.4 And fileDSPVersion >= 2.4) Or (deviceDSP >= 2.4 And fileDSPVersion < 2.4) Then
                        isCompatible = False
                    End If
            End Select

            If Not isCompatible Then
                MsgBox("The presets contained in this file are incompatible with the DSP version on your amplifier.")
                Exit Sub
            End If

            CommProgress.Text = "Importing Presets..."
            CommProgress.TaskLabel.Text = "Reading Presets From File..."

            CommProgress.Show(Me)

            Dim Constants As List(Of RCData.IIconyx.PresetData)
            If Not importDoc Is Nothing Then
                Constants = New List(Of RCData.IIconyx.PresetData)()

                Dim importedPresets As XmlNode = root
                Dim aPresetNode As XmlNode

                ' Starting at 1 puts the bar at 100 on the last child. Every child node is
                ' counted, including ones that are not presets.
                Dim presetCount As Integer = 1
                For Each aPresetNode In importedPresets.ChildNodes
                    CommProgress.ProgressBar.Value = 100 * presetCount / importedPresets.ChildNodes.Count
                    System.Windows.Forms.Application.DoEvents()
                    If aPresetNode.Name = "preset" Then
                        Dim aPreset As New RCData.IIconyx.PresetData()
                        aPreset.FIRMetaData = New List(Of Byte())
                        aPreset.DSPData = New List(Of Byte())

                        ' This is inside the outer Try only, so an empty or out-of-range location
                        ' ends the whole import rather than skipping one preset.
                        aPreset.MemoryLocation = CByte(FetchValue(aPresetNode, "location"))

                        ' FIR blocks go in the order hwdata1 to hwdata3. Blocks 0 and 1 are
                        ' required further down and block 2 is optional.
                        aPreset.FIRMetaData.Add(FetchBytes(FetchValue(aPresetNode, "hwdata1")))
                        aPreset.FIRMetaData.Add(FetchBytes(FetchValue(aPresetNode, "hwdata2")))
                        aPreset.FIRMetaData.Add(FetchBytes(FetchValue(aPresetNode, "hwdata3")))

                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata1")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata2")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata3")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata4")))
                        aPreset.DSPData.Add(FetchBytes(FetchValue(aPresetNode, "dspdata5")))
                        Constants.Add(aPreset)
                    End If
                    presetCount += 1
                Next aPresetNode
            Else
                ' Get the presets
                Constants = AoA.PresetsRawMetadata
            End If

            ' Each preset has its own Try, so a failed preset is skipped and the rest are still
            ' written.
            For Each thePresetData As RCData.IIconyx.PresetData In Constants
                Try
                    ' Locations 10 to 29 are shown to the user as location + 10, and their partner
                    ' sector at location + 10 is also erased. For example, location 12 is labelled
                    ' "Preset 22" and sectors 12 and 22 are both erased.
                    If thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                        CommProgress.TaskLabel.Text = "Erasing Preset " & (thePresetData.MemoryLocation + 10).ToString & " Memory..."
                    Else
                        CommProgress.TaskLabel.Text = "Erasing Preset " & thePresetData.MemoryLocation.ToString & " Memory..."
                    End If
                    CommProgress.ProgressBar.Value = 0
                    System.Windows.Forms.Application.DoEvents()
                    Dim ObjectInGroup As Integer
                    For ObjectInGroup = 0 To myGroup.ObjectCount - 1
                        Dim CurrentAmp As RCData.IAmp = myGroup.Item(ObjectInGroup)
                        'Disable the ADC
                        CurrentAmp.CommController.IconyxComm.DisableADC(CurrentAmp.MACAddress(0), 0)

                        'Erase the DSP and FIR sectors for this preset in the module we're working with.
                        CurrentAmp.CommController.IconyxComm.EraseDSPSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation)
                        CurrentAmp.CommController.IconyxComm.EraseFIRSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation, False)

                        'Check to see if we need to erase its partner for ICL arrays
                        If thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                            CommProgress.ProgressBar.Value = ((ObjectInGroup + 0.5) / myGroup.ObjectCount) * 100
                            System.Windows.Forms.Application.DoEvents()
                            CurrentAmp.CommController.IconyxComm.EraseDSPSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation + 10)
                            CurrentAmp.CommController.IconyxComm.EraseFIRSector(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation + 10, False)
                        End If
                        CurrentAmp.CommController.IconyxComm.EnableADC(CurrentAmp.MACAddress(0), 0)
                        CommProgress.ProgressBar.Value = ((ObjectInGroup + 1) / myGroup.ObjectCount) * 100
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    'Update the DSP data.
                    If Not thePresetData.DSPData(0).All(Function(b) b = 0) Then
                        ' Reached only when the first DSP block has a nonzero byte. An empty block
                        ' counts as all zero, so a preset with no dspdata1 is erased here but not
                        ' rewritten.
                        If thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                            CommProgress.TaskLabel.Text = "Applying Preset " & (thePresetData.MemoryLocation + 10).ToString & " DSP Data..."
                        Else
                            CommProgress.TaskLabel.Text = "Applying Preset " & thePresetData.MemoryLocation.ToString & " DSP Data..."
                        End If
                        CommProgress.ProgressBar.Value = 0
                        System.Windows.Forms.Application.DoEvents()
                        For Each aBlock As Byte() In thePresetData.DSPData
                            For ObjectInGroup = 0 To myGroup.ObjectCount - 1
                                Dim CurrentAmp As RCData.IAmp = myGroup.Item(ObjectInGroup)
                                ' The block number is the list position found by IndexOf, which
                                ' matches arrays by reference. File imports hold five distinct
                                ' arrays, so blocks are numbered 0 to 4 in the order dspdata1 to
                                ' dspdata5 were read.
                                CurrentAmp.CommController.IconyxComm.WriteDSPDataBlock(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation, CByte(thePresetData.DSPData.IndexOf(aBlock)), aBlock)
                                ' The partner write depends on each amplifier's own model, while
                                ' the partner erase above depends only on the location.
                                If CurrentAmp.AmpModel.Contains("ICL") And thePresetData.MemoryLocation > 9 And thePresetData.MemoryLocation < 30 Then
                                    CurrentAmp.CommController.IconyxComm.WriteDSPDataBlock(CurrentAmp.MACAddress(0), 0, thePresetData.MemoryLocation + 10, CByte(thePresetData.DSPData.IndexOf(aBlock)), aBlock)
                                End If
                                ' Progress across all blocks and amplifiers. For example, with 5
                                ' blocks and 2 amplifiers, block 1 on amplifier 0 gives
                                ' (1*2+0+1)/(5*2)*100 = 30.
                                CommProgress.ProgressBar.Value = (((thePresetData.DSPData.IndexOf(aBlock) * myGroup.ObjectCount) + ObjectInGroup + 1) / (thePresetData.DSPData.Count * myGroup.ObjectCount)) * 100
                                System.Windows.Forms.Application.DoEvents()
                            Next
                        Next
                    End If
                    ' Update the FIR data
                    If Not thePresetData.FIRMetaData(0).All(Function(b) b = 0) Then
                        ' The window is created once and reused for later presets, so its handler
                        ' is added only once.
                        If _BeamAimingWindow Is Nothing Then
                            _BeamAimingWindow = New BeamAimingWindow
                            AddHandler _BeamAimingWindow.LineArrayApplication.ShowOptions, AddressOf _BeamAimingWkrShowOptions
                            BeamWare1.LineArrayApplication.DisableCalculations = False
                        End If

                        Dim WriteProgress As New DownUpProgress()
                        ' The title shows the location Mod 10. For example, location 23 is shown
                        ' as "Writing Preset 3".
                        WriteProgress.Text = "Writing Preset " & (thePresetData.MemoryLocation Mod 10).ToString & ""
                        ' The argument array passed to RunWorkerAsync must stay in the order
                        ' WritePreset reads it: location, columns, the version flag, then the 48
                        ' kHz flag.
                        AddHandler WriteProgress.worker.DoWork, AddressOf AoA.WritePreset

                        Dim columnDesc As New BeamWare2.Communication.RHColumnData(thePresetData.FIRMetaData(0))
                        columnDesc.ArrayLabel = CType(AoA, RCData.CGroup).Name
                        ' The third FIR block is decoded only when it exists and has a nonzero
                        ' byte.
                        If thePresetData.FIRMetaData.Count > 2 AndAlso Not (thePresetData.FIRMetaData(2).All(Function(b) b = 0)) Then
                            columnDesc.DecodeFP(thePresetData.FIRMetaData(2))
                        End If
                        AoA.RHArray.UpdateFromHardware(columnDesc)

                        AoA.ApplyBW1ExtraData(thePresetData.FIRMetaData(1))
                        AoA.RHArray.Description = CType(AoA, RCData.CGroup).Name
                        AoA.EncodeBW1ExtraData()

                        Dim columns As New List(Of BeamWare2.Objects.RHColumn)
                        ' One column per 8 drivers, numbered from 1. For example, 24 drivers give
                        ' columns 1 to 3.
                        For column As Integer = 1 To AoA.Drivers / 8
                            Dim col1 As New BeamWare2.Objects.RHColumn(New BeamWare2.Objects.RHProject)
                            With col1
                                .Array = AoA.RHArray
                                .HardwareID = 0
                                .PosInArray = column
                            End With
                            columns.Add(col1)
                        Next column

                        Dim aBoolean As Boolean = False

                        Try
                            ' Stays False if the version string cannot be parsed.
                            aBoolean = GlobalFunctions.ParseDouble(AoA.MicroCversion.Substring(1, 4)) > 2.49
                        Catch ex As Exception

                        End Try

                        ' Stays True only while every amplifier that reports a version is at 4.0
                        ' or later. Amplifiers with an empty version do not count.
                        Dim use48kHzMode As Boolean = True
                        Try
                            For m As Integer = 0 To myGroup.ObjectCount
                                Dim Amplifier As RCData.IAmp = CType(myGroup.Item(m), RCData.IAmp)
                                If Amplifier.MicroCversion <> "" Then
                                    use48kHzMode = use48kHzMode And GlobalFunctions.ParseDouble(Amplifier.MicroCversion.Substring(1, 4)) >= 4
                                End If
                            Next
                        Catch err As Exception

                        End Try

                        WriteProgress.worker.RunWorkerAsync(New Object() {thePresetData.MemoryLocation, columns, aBoolean, use48kHzMode})

                        ' ShowDialog blocks, so the next preset does not start until this write's
                        ' dialog closes.
                        WriteProgress.ShowDialog(Me)

                    End If
                Catch ex As Exception

                End Try
            Next
            ' Steering is turned back off only when the import runs to the end.
            AoA.Steering = False
        Catch ex As Exception

        End Try
        CommProgress.Close()
        RefreshPresetsTableButtonClicked()
    End Sub
    ''' <summary>
    ''' Returns an empty string when the element is missing or has no child node.
    ''' </summary>
    Private Function FetchValue(ByVal search_root As XmlNode, ByVal item_name As String) As String
        Dim Node As XmlElement = search_root.Item(item_name)
        Try
            FetchValue = Node.FirstChild.Value
        Catch ex As Exception
            FetchValue = ""
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty string for a missing attribute. A Nothing node throws to the caller.
    ''' </summary>
    Private Function FetchAttribute(ByVal node As XmlNode, ByVal item_name As String) As String
        Dim element As XmlAttribute = node.Attributes(item_name)
        Try
            FetchAttribute = element.FirstChild.Value
        Catch ex As Exception
            FetchAttribute = ""
        End Try
    End Function
    ''' <summary>
    ''' Each pair of hex characters becomes one byte. For example, "0A1F" gives {&amp;H0A,
    ''' &amp;H1F}. An odd final character is ignored, "" gives an empty array, and non-hex
    ''' characters throw.
    ''' </summary>
    Private Function FetchBytes(ByVal byteString As String) As Byte()
        Dim bytewrapper As New List(Of Byte)
        For I As Integer = 0 To byteString.Length - 2 Step 2
            bytewrapper.Add(Convert.ToByte(byteString.Substring(I, 2), 16)) 'Changes it back into hex from the stored string characters.
        Next I
        Return bytewrapper.ToArray
    End Function
    Private Sub BigPanel_ExportPresetsToFileClicked() Handles BigPanel.ExportPresetsToFileClicked
        Dim AoA As RCData.CICArray = myGroup
        Dim PasteSelect As New PasteSelectMenu
        PasteSelect.SetForExport(AoA.ICType.Contains("ICL"))
        PasteSelect.ShowDialog()
        If PasteSelect.DialogResult = DialogResult.OK Then
            Dim Export As New SaveFileDialog
            Export.CheckPathExists = True
            Export.DefaultExt = "rpx"
            Export.Title = "Save settings to file..."
            Export.Filter = "DALROTO Presets (rpx)|*.rpx"
            If Export.ShowDialog = DialogResult.OK Then
                Try
                    Dim ProjectFile As New XmlTextWriter(Export.FileName, System.Text.Encoding.UTF8)
                    ProjectFile.Formatting = Formatting.Indented
                    ProjectFile.Indentation = 2
                    Dim DataToExport As New List(Of RCData.IIconyx.PresetData) 'default's to empty list
                    ' Checkboxes are taken in tab order. Every control in this container must be a
                    ' CheckBox, and characters from index 11 of its name are the memory location.
                    Dim CheckBoxesList As List(Of Control) = PasteSelect.Iconyx.Controls.Cast(Of Control).OrderBy(Function(c) c.TabIndex).ToList

                    Dim ShouldRefreshMetadata As Boolean = False
                    For Each CB As CheckBox In CheckBoxesList
                        If CB.Checked Then
                            Dim FileExists As Boolean = False
                            For Each presetout As RCData.IIconyx.PresetData In AoA.PresetsRawMetadata
                                If CInt(CB.Name.Substring(11)) = presetout.MemoryLocation Then
                                    FileExists = True
                                    Exit For
                                End If
                            Next
                            ' One missing location is enough to refresh the metadata once before
                            ' exporting.
                            If Not FileExists Then
                                ShouldRefreshMetadata = True 'some saved presets could not be read, so a refresh will try to pick them up again
                                Exit For
                            End If
                        End If
                    Next

                    If ShouldRefreshMetadata Then
                        Dim CheckMetadataProgressForm As New DownUpProgress()
                        CheckMetadataProgressForm.Text = "Retrieving Preset Data..."
                        CheckMetadataProgressForm.TaskLabel.Text = "Please wait, retrieving preset data..."
                        CheckMetadataProgressForm.ProgressBar.Visible = False
                        Me.Cursor = Cursors.WaitCursor
                        CheckMetadataProgressForm.Show(Me)
                        AoA.RefreshPresetsRawMetaData()
                        CheckMetadataProgressForm.Close()
                        Me.Cursor = Cursors.Default
                    End If

                    For Each CB As CheckBox In CheckBoxesList
                        If CB.Checked Then
                            For Each presetout As RCData.IIconyx.PresetData In AoA.PresetsRawMetadata
                                If CInt(CB.Name.Substring(11)) = presetout.MemoryLocation Then
                                    ' Only presets whose first FIR block has low 5 bits of byte 6
                                    ' equal to the current array type are exported. For example,
                                    ' &H23 And &H1F = 3.
                                    If (presetout.FIRMetaData(0)(6) And &H1F) = AoA.RHArray.ArrayType Then
                                        DataToExport.Add(presetout)
                                    Else
                                        MsgBox("Preset " + CB.Name.Substring(11) + " cannot be exported. It is for a different-sized array than you currently have set up.")
                                    End If

                                End If
                            Next
                        End If
                    Next

                    AoA.ExportPresets(ProjectFile, DataToExport.ToArray)

                    ProjectFile.Close()
                Catch exception As Exception
                    Dim msg As String = exception.Message
                End Try
            End If
        End If
    End Sub
    Public Sub CopyPresetToDevice(ByRef device As RCData.CICArray, ByVal preset As Byte)
        Dim AoA As RCData.CICArray = myGroup
        Dim theDownload As New DownUpProgress

        Dim theMACAddresses As New List(Of String)

        For I As Integer = 0 To myGroup.ObjectCount - 1
            theMACAddresses.Add(CType(myGroup.Item(I), RCData.IAmp).MACAddress(0))
        Next

        ' The title shows the preset Mod 10, as the import titles do.
        theDownload.Text = "Copying Preset " & (preset Mod 10).ToString
        theDownload.Text &= " to Array..."
        AddHandler theDownload.worker.DoWork, AddressOf AoA.CopyPreset

        Me.Cursor = Cursors.WaitCursor
        AoA.EnableSevenSegmentDisplay()
        AoA.ChangeSevenSegmentDigit(preset)
        ' The argument order must stay as CopyPreset reads it: preset, then target device.
        theDownload.worker.RunWorkerAsync(New Object() {preset, device})
        theDownload.ShowDialog(Me)
        ' The handler is removed once the dialog closes, before the form is disposed.
        RemoveHandler theDownload.worker.DoWork, AddressOf AoA.CopyPreset
        theDownload.Dispose()
        theDownload = Nothing

        Me.Cursor = Cursors.Default

    End Sub
    Private Sub SteeringMismatch(ByVal hwDataFromFile As Byte(), ByVal hwExtraFromFile As Byte())
    End Sub
End Class
