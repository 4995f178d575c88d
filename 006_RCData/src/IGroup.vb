Imports System.Xml

''' <summary>
''' A group of amps and groups. Settings made on the group are kept in the group and sent to
''' every member that has not got the attribute in use itself.
''' </summary>
Public Interface IGroup
    Inherits IAdjustable, IDisposable

    ''' <summary>
    ''' Every group event passes its item ByRef, so a handler may assign a different object to the
    ''' argument, and the variable given to RaiseEvent then holds that object afterwards.
    ''' </summary>
    Event ItemAdded(ByRef NewItem As IAdjustable)
    Event ItemInserted(ByRef NewItem As IAdjustable)
    Event ItemDeleted(ByRef RemItem As IAdjustable)
    ''' <summary>
    ''' ItemReplaced is typed to IAmp rather than IAdjustable, matching ReplaceAmp, so a replacement
    ''' always involves two amps.
    ''' </summary>
    Event ItemReplaced(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)
    Event GroupDisposed()
    ''' <summary>
    ''' Shadows is needed because IAdjustable already declares a Sub named UpdateMyGrouping; through
    ''' an IGroup reference the name means this event, and the inherited method is reached only by
    ''' casting to IAdjustable.
    ''' </summary>
    Shadows Event UpdateMyGrouping()

#Region "Members"
    ''' <summary>
    ''' Default lets callers write group(i); the result is typed Object, so under Option Strict it
    ''' must be cast, for instance to IAdjustable, before its members can be used.
    ''' </summary>
    Default ReadOnly Property Item(ByVal index As Integer) As Object
    ''' <summary>
    ''' ObjectCount is a property while GetTotalObjects and GetTotalAmps are functions; nothing in
    ''' this contract ties their counts together, so check an implementation before using one in
    ''' place of another.
    ''' </summary>
    ReadOnly Property ObjectCount() As Integer
    Sub AddToGroup(ByRef NewItem As IAdjustable)
    ''' <summary>
    ''' Insert takes an integer position along with the item, whereas AddToGroup takes only the
    ''' item.
    ''' </summary>
    Sub Insert(ByVal index As Integer, ByRef NewItem As IAdjustable)
    Sub DelFromGroup(ByRef RemItem As IAdjustable)
    Sub ReplaceAmp(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)
    ''' <summary>
    ''' The Boolean result lets callers tell whether the copy from srcAmp took place.
    ''' </summary>
    Function CopyAmpToMe(ByRef srcAmp As IAmp) As Boolean
    ''' <summary>
    ''' HasMAC and FetchAmp look members up by a MAC string and FetchAmp yields an IAmp, so a group
    ''' member can only be fetched through FetchObject by name.
    ''' </summary>
    Function HasMAC(ByVal MAC As String) As Boolean
    Function FetchAmp(ByVal MAC As String) As IAmp
    Function HasName(ByVal Name As String) As Boolean
    Function HasNameNonRecursive(ByVal Name As String) As Boolean
    Function FetchObject(ByVal Name As String) As IAdjustable
    Function GetTotalAmps() As Integer
    Function GetTotalObjects() As Integer
    ''' <summary>
    ''' GetDepth and GetLeafDepth both take the member to measure as Target, an IAdjustable that may
    ''' be an amp or a group.
    ''' </summary>
    Function GetDepth(ByVal Target As IAdjustable) As Integer
    Function GetLeafDepth(ByVal Target As IAdjustable) As Integer
    Function HasVirtual() As Boolean
    Function MemberHasPassword() As Boolean
#End Region

#Region "Attributes"
    ''' <summary>
    ''' Attributes are named by plain strings, so a misspelt key compiles without error; keep the
    ''' key text identical across every method of this region.
    ''' </summary>
    Function isAttributeInUse(ByVal AttributeToFind As String) As Boolean
    Sub UseAttribute(ByVal AttributeToUse As String)
    Sub UnUseAttribute(ByVal AttributeToUnUse As String)
    Sub UnUseAttributeInGroup(ByVal AttributeToUnUse As String)
    Function EnableAttributeInGroup(ByVal AttributeToEnable As String) As Boolean
    Sub DisableAttributeInGroup(ByVal AttributeToDisable As String)
    Sub EnforceGroupInUseAttribute()
#End Region

#Region "Group values"
    Property FormLocation() As Point
    Property Gain() As Double
    Property Delay() As Double
    ReadOnly Property MaxDelay() As Double
    ReadOnly Property MakeUpGain() As Double
    ''' <summary>
    ''' Mute is indexed, one Boolean per index, while MuteGroupAll takes only the on/off flag and
    ''' MuteGroupIndiv also takes a Channel.
    ''' </summary>
    Property Mute(ByVal index As Integer) As Boolean
    Property Power() As Boolean
    Property PowerOnDelay() As Integer
    ReadOnly Property Compressor() As CCompressor
    ReadOnly Property UserLowPass() As CPass
    ReadOnly Property SineTone() As CSineTone
    ReadOnly Property PinkTone() As CPinkTone
    ReadOnly Property MainInputSelect() As Integer
    ReadOnly Property AuxChannelSelect() As Integer
    ReadOnly Property Syncing() As Boolean
#End Region

#Region "Set for all members"
    Sub SetAttackTime(ByVal NewValue As Double)
    Sub SetRatio(ByVal NewValue As Double)
    Sub SetRelease(ByVal NewValue As Double)
    Sub SetSoftKnee(ByVal NewValue As Double)
    Sub SetThreshold(ByVal NewValue As Double)
    Sub SetCompressorBypass(ByVal BypassOn As Boolean)
    Sub SetMakeUpGain(ByVal NewValue As Double)
    Sub SetEQBypass(ByVal EQNum As Integer, ByVal BypassOn As Boolean)
    Sub SetEQFreq(ByVal EQNum As Integer, ByVal NewValue As Double)
    Sub SetEQBndw(ByVal EQNum As Integer, ByVal NewValue As Double)
    Sub SetEQGain(ByVal EQNum As Integer, ByVal NewValue As Double)
    Sub SetHighPassBypass(ByVal BypassOn As Boolean)
    Sub SetHighPassType(ByVal NewType As String)
    Sub SetHighPassSlope(ByVal NewSlope As Integer)
    Sub SetHighPassFreq(ByVal NewFreq As Double)
    Sub SetLowPassBypass(ByVal BypassOn As Boolean)
    Sub SetLowPassType(ByVal NewType As String)
    Sub SetLowPassSlope(ByVal NewSlope As Integer)
    Sub SetLowPassFreq(ByVal NewFreq As Double)
    Sub SetHighShelfBypass(ByVal BypassOn As Boolean)
    Sub SetHighShelfFreq(ByVal NewFreq As Double)
    Sub SetHighShelfGain(ByVal NewGain As Double)
    Sub SetLowShelfBypass(ByVal BypassOn As Boolean)
    Sub SetLowShelfFreq(ByVal NewFreq As Double)
    Sub SetLowShelfGain(ByVal NewGain As Double)
    Sub SetInput(ByVal NewInput As Integer)
    Sub SetDucker(ByVal NewInput As Integer)
    Sub SetDuckerAttack(ByVal NewValue As Double)
    Sub SetDuckerHold(ByVal NewValue As Double)
    Sub SetDuckerRelease(ByVal NewValue As Double)
    Sub SetDuckerThreshold(ByVal NewValue As Double)
    Sub SetDuckerBypass(ByVal DuckerOn As Boolean)
    ''' <summary>
    ''' SetRelativeGain and SetRelativeDelay take a parameter named Diff, whereas SetAbsoluteDelay
    ''' takes NewDelay.
    ''' </summary>
    Sub SetRelativeGain(ByVal Diff As Double)
    Sub SetRelativeDelay(ByVal Diff As Double)
    Sub SetAbsoluteDelay(ByVal NewDelay As Double)
    Function GetLowestGain() As Double
    Function GetHighestGain() As Double
    Function GetLowestDelay() As Double
    Function GetHighestDelay() As Double
    Sub setTestSelect(ByVal NewSelect As Integer)
    Sub setSineFreq(ByVal NewFreq As Integer)
    Sub setSineLevel(ByVal NewLevel As Integer)
    Sub setPinkLevel(ByVal NewLevel As Integer)
    Sub MuteGroupAll(ByVal MuteOn As Boolean)
    Sub MuteGroupIndiv(ByVal Channel As Integer, ByVal MuteOn As Boolean)
    Sub PowerGroup(ByVal PowerOn As Boolean)
    Sub InputPadGroup(ByVal PadOn As Boolean)
    Sub TurnLEDGroupOn()
    Sub TurnLEDGroupOff()
    Sub SendLockButtons()
    Sub SendUnlockButtons()
    Sub SaveToDSP_Group()
    Sub ResetDSP_Group()
    Sub SetPowerOnDelay(ByVal NewDelay As Integer)
    Sub SetDefaultRelayOn(ByVal RelayOn As Boolean)
    Sub CheckPowerStatus()
    Sub CheckAllMuteStatus()
#End Region

#Region "Devices and files"
    ''' <summary>
    ''' CheckChanges and checkAssignedIPs need a CommController passed in, unlike the other methods
    ''' of this region.
    ''' </summary>
    Sub CheckChanges(ByVal Comm As CommController)
    Sub CheckSerial()
    Sub checkAssignedIPs(ByVal Comm As CommController)
    Sub RegisterVariables()
    Sub RaiseSyncStart()
    ''' <summary>
    ''' pullAmpValues and pushAmpValues take the same IconyxPresets flag.
    ''' </summary>
    Sub pullAmpValues(ByVal IconyxPresets As Boolean)
    Sub pushAmpValues(ByVal IconyxPresets As Boolean)
    ''' <summary>
    ''' WriteProjectStats returns a Boolean while ReadProjectStats returns nothing; both take the
    ''' XML stream ByRef, so an implementation may replace the caller's writer or reader.
    ''' </summary>
    Function WriteProjectStats(ByRef outfile As XmlWriter) As Boolean
    Sub ReadProjectStats(ByRef infile As XmlReader)
    ''' <summary>
    ''' Both remote handlers take a request node and return a reply node, so the transport of the
    ''' XML stays with the caller.
    ''' </summary>
    Function ProcessRemoteDataRequest(ByVal Request As XmlNode) As XmlNode
    Function ProcessRemoteSettingRequest(ByVal Request As XmlNode) As XmlNode
#End Region
End Interface
