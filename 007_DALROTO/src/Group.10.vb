Imports ExternalComms

Imports RCData


Partial Public Class Group
    Inherits DALROTO.SystemGroupItem

    ''' <summary>
    ''' sender is ByRef, so a handler that assigns to it replaces the caller's variable, not just a
    ''' local copy.
    ''' </summary>
    Public Delegate Sub SenderObjectDelegate(ByRef sender As Object)
    Private Delegate Sub BooleanStatusChangedDelegate(Active As Boolean)

#Region "Delegates and Events"

    Private Delegate Sub CopySteeringFromDevice_Delegate(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte)

    ''' <summary>
    ''' Takes the same three arrays as CopySteeringFromDevice_Delegate, plus a preset byte.
    ''' </summary>
    Private Delegate Sub CopySteeringPresetFromDevice_Delegate(ByVal srcHwData() As Byte, ByVal srcHwExtraData() As Byte, ByVal srcHwFPData() As Byte, ByVal preset As Byte)

    Public Delegate Sub ControlInSysTuneEventHandler(ByRef Item As SystemGroupItem, ByVal ControlThisItem As Boolean)
    Public Delegate Sub CopyItemEventHandler()
    ''' <summary>
    ''' ByRef means a handler that reassigns ItemToDelete changes the variable the raiser passed in.
    ''' </summary>
    Public Delegate Sub DeleteItemEventHandler(ByRef ItemToDelete As SystemGroupItem)
    Public Delegate Sub DeleteItemsEventHandler()
    Public Delegate Sub ItemMovingEventHandler(ByVal mouseDiff As Point)
    Public Delegate Sub ItemMuteClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub ItemPowerClickedEventHandler(ByRef Item As SystemGroupItem)
    Public Delegate Sub PasteItemEventHandler()
    Public Delegate Sub ShowIconyxOptionsEventHandler()
    Public Delegate Sub UpdateSysTuneWindowEventHandler()
    Public Delegate Sub WidgetNameChangedEventHandler(ByVal OldName As String, ByVal NewName As String)

#End Region

End Class
