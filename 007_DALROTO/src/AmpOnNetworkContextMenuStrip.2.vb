Partial Public Class AmpOnNetworkContextMenuStrip
    ''' <summary>
    ''' Shared, so there is one set of copied speaker values for the whole
    ''' AmpOnNetworkContextMenuStrip class. Every node's menu instance sees the same buffer.
    ''' </summary>
    Shared _CopySpeakerName As String = ""
    Shared _CopySpeakerLocation As String = ""
    Shared _CopySpeakerIPAddress As String = ""
    Shared _CopySpeakerMACAddress As String = ""
    Shared _CopySpeakerHWVersion As String = ""
    Shared _CopySpeakerSerialNumber As String = ""
    Shared _CopySpeakerAmpType As RCData.AmpModel
    Shared _CopySpeakerSpeakerType As RCData.SpeakerModel
    Shared _CopySpeakerCabinetLayout As String = ""
    Shared _CopySpeakerLFDrivers As Integer
    Shared _CopySpeakerLFToCross As Integer
    Shared _CopySpeakerLFMinVoltage As Integer
    Shared _CopySpeakerLFMaxVoltage As Integer
    Shared _CopySpeakerLFEQ1Voltage As Integer
    Shared _CopySpeakerLFEQ1Threshold As Integer
    Shared _CopySpeakerLFEQ1MinVoltage As Integer
    Shared _CopySpeakerLFEQ2Threshold As Integer
    Shared _CopySpeakerLFEQ2MinVoltage As Integer
    Shared _CopySpeakerHFLFThreshold As Integer
    Shared _CopySpeakerHFMinVoltage As Integer
    Shared _CopySpeakerHFMaxVoltage As Integer
    Shared _CopySpeakerHFEQVoltage As Integer
    Shared _CopySpeakerHFEQThreshold As Integer
    Shared _CopySpeakerUseCustomDSP As Boolean
    Shared _CopyFIRFirFile As String = ""
    Shared _CopyFIRBinFile As String = ""

    ''' <summary>
    ''' The DSP values live in the same class-wide buffer as the speaker values above.
    ''' </summary>
    Shared _CopyDSPDSP As Boolean
    Shared _CopyDSPLockCrossover As Boolean
    Shared _CopyDSPCrossover As Integer
    Shared _CopyDSPMax1 As Integer
    Shared _CopyDSPMax2 As Integer
    Shared _CopyDSPMax3 As Integer
    Shared _CopyDSPThresh1 As Integer
    Shared _CopyDSPThresh2 As Integer
    Shared _CopyDSPThresh3 As Integer
    Shared _CopyDSPMic1 As Integer
    Shared _CopyDSPMic2 As Integer
    Shared _CopyDSPMic3 As Integer
    Shared _CopyDSPMask1 As Integer
    Shared _CopyDSPMask2 As Integer
    Shared _CopyDSPMask3 As Integer
    Shared _CopyDSPTurnOn As Integer
    Shared _CopyDSPAttack1 As Integer
    Shared _CopyDSPAttack2 As Integer
    Shared _CopyDSPAttack3 As Integer
    Shared _CopyDSPRelease1 As Integer
    Shared _CopyDSPRelease2 As Integer
    Shared _CopyDSPRelease3 As Integer
    Shared _CopyDSPGroupIPAddress As String

    ''' <summary>
    ''' Shared and initially False. Once Copy is clicked in any amp menu it becomes True for every
    ''' instance, and nothing here resets it.
    ''' </summary>
    Shared _ClipboardFull As Boolean = False

    ''' <summary>
    ''' The owning CSpeakerTreeNode handles this in Rename and starts label editing.
    ''' </summary>
    Private Sub RenameItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameItem.Click
        RaiseEvent RenameClicked()
    End Sub
    Private Sub ControlInSysTuneItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlInSysTuneItem.Click
        ' CheckOnClick has already flipped Checked before Click fires, so this passes the new state.
        RaiseEvent ControlInSysTuneClicked(ControlInSysTuneItem.Checked)
    End Sub
    ''' <summary>
    ''' Handled by the node's UpdateMicro, which needs a tree and a non-empty MAC before it asks the
    ''' tree view.
    ''' </summary>
    Private Sub UpdateMicroItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateMicroItem.Click
        RaiseEvent UpdateMicroClicked()
    End Sub
    ''' <summary>
    ''' Handled by the node's UpdateDSP, which asks the tree view for a DSP update.
    ''' </summary>
    Private Sub UpdateItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateItem.Click
        RaiseEvent UpdateClicked()
    End Sub
    ''' <summary>
    ''' Handled by the node's DeleteAmp, which routes deletion through the tree view.
    ''' </summary>
    Private Sub DeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem.Click
        RaiseEvent DeleteClicked()
    End Sub
    Private Sub CopyItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyItem.Click
        ' The flag is set before the event is raised, so CopyClicked handlers already see the
        ' clipboard as full.
        _ClipboardFull = True
        RaiseEvent CopyClicked()
    End Sub
    ''' <summary>
    ''' Forwards the paste click without checking _ClipboardFull.
    ''' </summary>
    Private Sub PasteSelectItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteSelectItem.Click
        RaiseEvent PasteSelectClicked()
    End Sub
End Class
