Imports RCData

Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Events"

    ''' <summary>Update the SysConfig form when to show hide IconyxOptions button</summary>
    Public Delegate Sub ShowIconyxOptionsEventHandler()

    ''' <summary>
    ''' ByRef lets a handler assign a different object to the raiser's variable, not just change
    ''' the one passed in.
    ''' </summary>
    Public Delegate Sub UpdateAmpMicroEventHandler(ByRef AmpToUpdate As IAmp)
    ''' <summary>
    ''' Both are ByRef, so a handler can reassign either amp as the caller sees it.
    ''' </summary>
    Public Delegate Sub ReplaceAmpEventHandler(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)

    ''' <summary>The IAmp has been assigned to this Amp display.</summary>
    Public Delegate Sub ItemAssignedEventHandler(ByRef NewAmp As IAmp)

    ''' <summary> The amp has been told to save the settings to the DSP.
    ''' Don't allow Systune to modify the settings anymore</summary>
    Public Delegate Sub ControlInSysTuneEventHandler(ByRef Item As SystemGroupItem, ControlThisItem As Boolean)

    ''' <summary>Updates the systune info about this amp</summary>
    ''' <param name="AmpToUpdate">The amp to update</param>
    ''' <remarks></remarks>
    Public Delegate Sub UpdateAmpDSPEventHandler(ByRef AmpToUpdate As IAmp)

    ''' <summary>Update the Systune form's info</summary>
    Public Delegate Sub UpdateSysTuneWindowEventHandler()

    Public Delegate Sub CopyItemEventHandler()
    Public Delegate Sub DeleteItemEventHandler(ByRef ItemToDelete As SystemGroupItem)
    Public Delegate Sub DeleteItemsEventHandler()
    Public Delegate Sub GroupItemsEventHandler()
    Public Delegate Sub ItemClosedEventHandler(ByRef item As SystemGroupItem)
    Public Delegate Sub ItemDoubleClickedEventHandler(ByRef item As SystemGroupItem)
    Public Delegate Sub ItemMouseDownEventHandler()
    Public Delegate Sub ItemMovedEventHandler()
    ''' <summary>
    ''' Point is a structure passed ByVal, so the handler gets a copy of the offset.
    ''' </summary>
    Public Delegate Sub ItemMovingEventHandler(mouseDiff As Point)
    Public Delegate Sub ItemMuteClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub ItemPowerClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub ItemSaveClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub PasteItemEventHandler()
    Public Delegate Sub WidgetNameChangedEventHandler(OldName As String, NewName As String)
#End Region

#Region "Thread Safety Helpers"

    ''' <summary>
    ''' These delegates are Private, so only code in this class can create them.
    ''' </summary>
    Private Delegate Sub AlarmLineUpdateDelegate(NewStatus As IAmp.AlarmStatus)
    Private Delegate Sub BooleanStatusChangedDelegate(Active As Boolean)
    ''' <summary>
    ''' col is a Byte, so only columns 0 to 255 can be passed.
    ''' </summary>
    Private Delegate Sub ColumnChangedDelegate(col As Byte)
    ''' <summary>
    ''' The byte arrays are passed ByVal, but arrays are reference types, so a handler that
    ''' writes into them changes the caller's data.
    ''' </summary>
    Private Delegate Sub CopySteeringFromDevice_Delegate(srcHwData As Byte(), srcHwExtraData As Byte(), srcHwFPData As Byte())
    ''' <summary>
    ''' preset is a Byte, so only values 0 to 255 fit.
    ''' </summary>
    Private Delegate Sub CopySteeringPresetFromDevice_Delegate(srcHwData As Byte(), srcHwExtraData As Byte(), srcHwFPData As Byte(), preset As Byte)
    Private Delegate Sub GainDelegate()
    Private Delegate Sub NICStatusChangedDelegate(newNIC As Integer)
    Private Delegate Sub SaveComplete_Delegate(savejob As FirmwareJobProgress, showError As Boolean)

#End Region
#Region "IAmp DSP Notifications"

    ''' <summary>The mute status has changed</summary>
    Public Delegate Sub MuteStatusChangeDelegate(muteNum As Integer, isOn As Boolean)

#End Region

End Class
