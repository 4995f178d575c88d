Imports System.Globalization
Imports System.Threading
Imports System.Xml

''' <summary>
''' A group of amps and groups. The group keeps its own copy of every setting it controls; a Set
''' method stores the value and sends it to every member, subgroups passing it on to theirs. An
''' attribute the group has in use is disabled in its members, so only the group adjusts it.
''' </summary>
Public Class CGroup
    Implements IGroup

    Public Event ItemAdded(ByRef NewItem As IAdjustable) Implements IGroup.ItemAdded
    Public Event ItemInserted(ByRef NewItem As IAdjustable) Implements IGroup.ItemInserted
    Public Event ItemDeleted(ByRef RemItem As IAdjustable) Implements IGroup.ItemDeleted
    Public Event ItemReplaced(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp) Implements IGroup.ItemReplaced
    Public Event GroupDisposed() Implements IGroup.GroupDisposed
    Public Event UpdateMyGrouping() Implements IGroup.UpdateMyGrouping

    ''' <summary>
    ''' The attributes a group can take over from its members, as the amps name them.
    ''' </summary>
    Public Shared ReadOnly Attributes() As String = {"Input", "Ducker", "Compressor", "EQ1", "EQ2", "EQ3", "EQ4", "EQ5", "EQ6", "EQ7", "EQ8", "HighPass", "LowPass", "HighShelf", "LowShelf"}

    Protected _Objects As New List(Of IAdjustable)
    ''' <summary>
    ''' Attribute name -> True when this group adjusts it for its members.
    ''' </summary>
    Protected _InUseTable As New Hashtable
    ''' <summary>
    ''' Attribute name -> False when a group above adjusts it instead of this one.
    ''' </summary>
    Protected _EnabledTable As New Hashtable
    Protected _GainInv As Boolean

    Private _Name As String
    Private _Location As String = ""
    Private _Parent As IGroup
    Private _FormLocation As Point
    Private _Gain As Double
    Private _RelativeGain As Double
    Private _Delay As Double
    Private _MakeUpGain As Double
    Private _Mute(2) As Boolean
    Private _Power As Boolean = True
    Private _PowerOnDelay As Integer
    Private _MainInputSelect As Integer
    Private _AuxChannelSelect As Integer
    Private _TestSelect As Integer = 1
    Private _Compressor As New CCompressor
    Private _Ducker As New CDucker
    Private _UserEqualizer(7) As CEqualizer
    Private _UserHighPass As New CPass(Nothing, True, 24)
    Private _UserLowPass As New CPass(Nothing, False, 24)
    Private _UserHighShelf As New CShelf(Nothing, True)
    Private _UserLowShelf As New CShelf(Nothing, False)
    Private _SineTone As New CSineTone(Nothing)
    Private _PinkTone As New CPinkTone(Nothing)

#Region "Start up"
    Public Sub New()
        Me.New("Speaker System")
    End Sub

    Public Sub New(ByVal NewName As String)
        _Name = NewName
        For Each attribute As String In Attributes
            _InUseTable(attribute) = False
            _EnabledTable(attribute) = True
        Next
        For i As Integer = 0 To _UserEqualizer.Length - 1
            _UserEqualizer(i) = New CEqualizer(Nothing)
        Next
        ' A new group's filters start where a new amp's do.
        _UserHighPass.Frequency = 100 : _UserLowPass.Frequency = 8000 : _UserHighShelf.Frequency = 8000 : _UserLowShelf.Frequency = 100
    End Sub

    ''' <summary>
    ''' Tells the program's views that the group is gone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        RaiseEvent GroupDisposed()
    End Sub
#End Region

#Region "Members"
    ''' <summary>
    ''' A member as an Object, so callers reach an amp's own members on it directly.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As Object Implements IGroup.Item
        Get
            SyncLock _Objects
                Return _Objects(index)
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' A copy of the member list, safe to walk while other threads add or remove members.
    ''' </summary>
    Protected Function Members() As IAdjustable()
        SyncLock _Objects
            Return _Objects.ToArray
        End SyncLock
    End Function

    ''' <summary>
    ''' Every amp in this group and its subgroups.
    ''' </summary>
    Friend Function GetAllAmps() As List(Of IAmp)
        Dim result As New List(Of IAmp)
        For Each item As IAdjustable In Members()
            If TypeOf item Is CGroup Then
                result.AddRange(CType(item, CGroup).GetAllAmps)
            ElseIf TypeOf item Is IAmp Then
                result.Add(CType(item, IAmp))
            End If
        Next
        Return result
    End Function

    Protected Sub Wait(ByVal ms As Integer)
        Thread.Sleep(ms)
    End Sub

    Private Function SubGroups() As List(Of IGroup)
        Return Members().OfType(Of IGroup).ToList
    End Function

    Private Function DirectAmps() As List(Of IAmp)
        Return Members().OfType(Of IAmp).ToList
    End Function

    Public ReadOnly Property ObjectCount() As Integer Implements IGroup.ObjectCount
        Get
            SyncLock _Objects
                Return _Objects.Count
            End SyncLock
        End Get
    End Property

    Public Overridable Sub AddToGroup(ByRef NewItem As IAdjustable) Implements IGroup.AddToGroup
        If NewItem Is Nothing Then Exit Sub
        SyncLock _Objects
            If _Objects.Contains(NewItem) Then Exit Sub
            _Objects.Add(NewItem)
        End SyncLock
        NewItem.Parent = Me
        RaiseEvent ItemAdded(NewItem)
    End Sub

    ''' <summary>
    ''' Puts the item at the index (kept within the list); an item already here moves there.
    ''' </summary>
    Public Overridable Sub Insert(ByVal index As Integer, ByRef NewItem As IAdjustable) Implements IGroup.Insert
        If NewItem Is Nothing Then Exit Sub
        SyncLock _Objects
            _Objects.Remove(NewItem)
            _Objects.Insert(Math.Max(0, Math.Min(index, _Objects.Count)), NewItem)
        End SyncLock
        NewItem.Parent = Me
        RaiseEvent ItemInserted(NewItem)
    End Sub

    ''' <summary>
    ''' Removes a direct member. Its Parent is cleared only if it still points here, since a
    ''' member may already have been added to another group.
    ''' </summary>
    Public Overridable Sub DelFromGroup(ByRef RemItem As IAdjustable) Implements IGroup.DelFromGroup
        If RemItem Is Nothing Then Exit Sub
        SyncLock _Objects
            If Not _Objects.Remove(RemItem) Then Exit Sub
        End SyncLock
        If RemItem.Parent Is Me Then RemItem.Parent = Nothing
        RaiseEvent ItemDeleted(RemItem)
    End Sub

    ''' <summary>
    ''' Puts NewAmp in OldAmp's place, in whichever group of this tree holds it.
    ''' </summary>
    Public Sub ReplaceAmp(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp) Implements IGroup.ReplaceAmp
        Dim index As Integer
        SyncLock _Objects
            index = _Objects.IndexOf(OldAmp)
            If index >= 0 Then _Objects(index) = NewAmp
        End SyncLock
        If index >= 0 Then
            NewAmp.Parent = Me
            If OldAmp.Parent Is Me Then OldAmp.Parent = Nothing
            RaiseEvent ItemReplaced(OldAmp, NewAmp)
        Else
            For Each g As IGroup In SubGroups()
                g.ReplaceAmp(OldAmp, NewAmp)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Takes the amp's settings as the group's own and gives them to every other amp of the tree,
    ''' through each amp's CopyAmpToMe; used when an array takes over its first column's settings.
    ''' </summary>
    Public Function CopyAmpToMe(ByRef srcAmp As IAmp) As Boolean Implements IGroup.CopyAmpToMe
        Dim source As IAmp = srcAmp
        Try
            _Gain = source.UserGain.Value
            _Delay = source.TotalDelay
            _MainInputSelect = source.MainInputSelect(1)
            _AuxChannelSelect = source.MainInputSelect(2)
            With source.UserCompressor
                _Compressor.AttackTime = .AttackTime
                _Compressor.Bypass = .Bypass
                _Compressor.Ratio = .Ratio
                _Compressor.ReleaseTime = .ReleaseTime
                _Compressor.SoftKnee = .SoftKnee
                _Compressor.Threshold = .Threshold
            End With
            For i As Integer = 0 To _UserEqualizer.Length - 1
                _UserEqualizer(i).Bandwidth = source.UserEqualizer(i).Bandwidth
                _UserEqualizer(i).Frequency = source.UserEqualizer(i).Frequency
                _UserEqualizer(i).Gain = source.UserEqualizer(i).Gain
                _UserEqualizer(i).Bypass = source.UserEqualizer(i).Bypass
            Next
            For Each pair As CPass() In New CPass()() {New CPass() {_UserHighPass, source.UserHighPass}, New CPass() {_UserLowPass, source.UserLowPass}}
                pair(0).Bypass = pair(1).Bypass
                pair(0).Frequency = pair(1).Frequency
                pair(0).Slope = pair(1).Slope
                pair(0).Type = pair(1).Type
            Next
            For Each pair As CShelf() In New CShelf()() {New CShelf() {_UserHighShelf, source.UserHighShelf}, New CShelf() {_UserLowShelf, source.UserLowShelf}}
                pair(0).Frequency = pair(1).Frequency
                pair(0).Gain = pair(1).Gain
                pair(0).Bypass = pair(1).Bypass
            Next
            ForAll(Sub(a)
                       If a IsNot source Then a.CopyAmpToMe(source)
                   End Sub, Sub(g) g.CopyAmpToMe(source))
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function HasMAC(ByVal MAC As String) As Boolean Implements IGroup.HasMAC
        Return FetchAmp(MAC) IsNot Nothing
    End Function

    ''' <summary>
    ''' The amp of this tree with that MAC (any case); Nothing for none or an empty MAC.
    ''' </summary>
    Public Function FetchAmp(ByVal MAC As String) As IAmp Implements IGroup.FetchAmp
        If String.IsNullOrEmpty(MAC) Then Return Nothing
        Return GetAllAmps().Find(Function(a) String.Equals(a.MACAddress(0), MAC, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function HasName(ByVal Name As String) As Boolean Implements IGroup.HasName
        Return FetchObject(Name) IsNot Nothing
    End Function

    Public Function HasNameNonRecursive(ByVal Name As String) As Boolean Implements IGroup.HasNameNonRecursive
        Return Members().Any(Function(o) o.Name = Name)
    End Function

    ''' <summary>
    ''' The amp or group of this tree with that name, this group not included; Nothing for none.
    ''' </summary>
    Public Function FetchObject(ByVal Name As String) As IAdjustable Implements IGroup.FetchObject
        For Each item As IAdjustable In Members()
            If item.Name = Name Then Return item
            If TypeOf item Is IGroup Then
                Dim found As IAdjustable = CType(item, IGroup).FetchObject(Name)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function

    Public Function GetTotalAmps() As Integer Implements IGroup.GetTotalAmps
        Return GetAllAmps().Count
    End Function

    ''' <summary>
    ''' Amps and groups of this tree, this group not counted.
    ''' </summary>
    Public Function GetTotalObjects() As Integer Implements IGroup.GetTotalObjects
        Return Members().Sum(Function(o) If(TypeOf o Is IGroup, 1 + CType(o, IGroup).GetTotalObjects, 1))
    End Function

    ''' <summary>
    ''' With Nothing, the number of group levels from this group down to its deepest member (1
    ''' for a group of amps). With a member of this tree, how many levels below this group it is
    ''' (1 for a direct member), 0 when it is not in the tree.
    ''' </summary>
    Public Function GetDepth(ByVal Target As IAdjustable) As Integer Implements IGroup.GetDepth
        If Target Is Nothing Then
            Dim deepest As Integer = 0
            For Each g As IGroup In SubGroups()
                deepest = Math.Max(deepest, g.GetDepth(Nothing))
            Next
            Return deepest + 1
        End If
        For Each item As IAdjustable In Members()
            If item Is Target Then Return 1
            If TypeOf item Is IGroup Then
                Dim below As Integer = CType(item, IGroup).GetDepth(Target)
                If below > 0 Then Return below + 1
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The levels below the target group down to its deepest member (GetDepth(Nothing) of the
    ''' target), when the target is in this tree; 0 otherwise.
    ''' </summary>
    Public Function GetLeafDepth(ByVal Target As IAdjustable) As Integer Implements IGroup.GetLeafDepth
        If Target Is Me Then Return GetDepth(Nothing)
        If GetDepth(Target) = 0 OrElse Not TypeOf Target Is IGroup Then Return 0
        Return CType(Target, IGroup).GetDepth(Nothing)
    End Function

    ''' <summary>
    ''' True when an amp of this tree exists only in the project, without a device MAC.
    ''' </summary>
    Public Function HasVirtual() As Boolean Implements IGroup.HasVirtual
        Return GetAllAmps().Any(Function(a) String.IsNullOrEmpty(a.MACAddress(0)))
    End Function

    Public Function MemberHasPassword() As Boolean Implements IGroup.MemberHasPassword
        Return GetAllAmps().Any(Function(a) Not String.IsNullOrEmpty(a.Password))
    End Function
#End Region

#Region "Attributes"
    Public Function isAttributeInUse(ByVal AttributeToFind As String) As Boolean Implements IGroup.isAttributeInUse
        Return _InUseTable.ContainsKey(AttributeToFind) AndAlso CBool(_InUseTable(AttributeToFind))
    End Function

    Public Function isAttributeEnabled(ByVal AttributeToFind As String) As Boolean Implements IAdjustable.isAttributeEnabled
        Return _EnabledTable.ContainsKey(AttributeToFind) AndAlso CBool(_EnabledTable(AttributeToFind))
    End Function

    Public Sub UseAttribute(ByVal AttributeToUse As String) Implements IGroup.UseAttribute
        If _InUseTable.ContainsKey(AttributeToUse) Then _InUseTable(AttributeToUse) = True
    End Sub

    Public Sub UnUseAttribute(ByVal AttributeToUnUse As String) Implements IGroup.UnUseAttribute
        If _InUseTable.ContainsKey(AttributeToUnUse) Then _InUseTable(AttributeToUnUse) = False
    End Sub

    ''' <summary>
    ''' Releases the attribute in every subgroup of this tree.
    ''' </summary>
    Public Sub UnUseAttributeInGroup(ByVal AttributeToUnUse As String) Implements IGroup.UnUseAttributeInGroup
        For Each g As IGroup In SubGroups()
            g.UnUseAttribute(AttributeToUnUse)
            g.UnUseAttributeInGroup(AttributeToUnUse)
        Next
    End Sub

    ''' <summary>
    ''' Gives the attribute back to the members of this tree; True when any member can adjust it.
    ''' </summary>
    Public Overridable Function EnableAttributeInGroup(ByVal AttributeToEnable As String) As Boolean Implements IGroup.EnableAttributeInGroup
        Dim any As Boolean = False
        For Each item As IAdjustable In Members()
            SetEnabled(item, AttributeToEnable, True)
            If TypeOf item Is IGroup Then CType(item, IGroup).EnableAttributeInGroup(AttributeToEnable)
            any = any Or item.isAttributeEnabled(AttributeToEnable)
        Next
        Return any
    End Function

    ''' <summary>
    ''' Takes the attribute away from every member of this tree.
    ''' </summary>
    Public Sub DisableAttributeInGroup(ByVal AttributeToDisable As String) Implements IGroup.DisableAttributeInGroup
        For Each item As IAdjustable In Members()
            SetEnabled(item, AttributeToDisable, False)
            If TypeOf item Is IGroup Then CType(item, IGroup).DisableAttributeInGroup(AttributeToDisable)
        Next
    End Sub

    ''' <summary>
    ''' Makes every member's enabled attributes match the groups above it: an attribute is
    ''' disabled in a member exactly when a group above it has the attribute in use.
    ''' </summary>
    Public Sub EnforceGroupInUseAttribute() Implements IGroup.EnforceGroupInUseAttribute
        EnforceInUse(Attributes.Where(Function(a) isAttributeInUse(a)).ToList)
    End Sub

    Private Sub EnforceInUse(ByVal TakenAbove As List(Of String))
        For Each item As IAdjustable In Members()
            For Each attribute As String In Attributes
                SetEnabled(item, attribute, Not TakenAbove.Contains(attribute))
            Next
            If TypeOf item Is CGroup Then
                Dim g As CGroup = CType(item, CGroup)
                g.EnforceInUse(TakenAbove.Union(Attributes.Where(Function(a) g.isAttributeInUse(a))).ToList)
            End If
        Next
    End Sub

    Private Shared Sub SetEnabled(ByVal Item As IAdjustable, ByVal Attribute As String, ByVal Enabled As Boolean)
        If TypeOf Item Is CGroup Then
            Dim g As CGroup = CType(Item, CGroup)
            If g._EnabledTable.ContainsKey(Attribute) Then g._EnabledTable(Attribute) = Enabled
        ElseIf TypeOf Item Is CAmp Then
            If Enabled Then CType(Item, CAmp).EnableAttribute(Attribute) Else CType(Item, CAmp).DisableAttribute(Attribute)
        End If
    End Sub
#End Region

#Region "Properties"
    Public Property Name() As String Implements IAdjustable.Name
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property Location() As String Implements IAdjustable.Location
        Get
            Return _Location
        End Get
        Set(ByVal value As String)
            _Location = value
        End Set
    End Property

    Public Property Parent() As IGroup Implements IAdjustable.Parent
        Get
            Return _Parent
        End Get
        Set(ByVal value As IGroup)
            _Parent = value
        End Set
    End Property

    Public Property FormLocation() As Point Implements IGroup.FormLocation
        Get
            Return _FormLocation
        End Get
        Set(ByVal value As Point)
            _FormLocation = value
        End Set
    End Property

    Public Property Gain() As Double Implements IGroup.Gain
        Get
            Return _Gain
        End Get
        Set(ByVal value As Double)
            _Gain = value
        End Set
    End Property

    Public Property RelativeGain() As Double Implements IAdjustable.RelativeGain
        Get
            Return _RelativeGain
        End Get
        Set(ByVal value As Double)
            _RelativeGain = value
        End Set
    End Property

    Public Property Delay() As Double Implements IGroup.Delay
        Get
            Return _Delay
        End Get
        Set(ByVal value As Double)
            _Delay = value
        End Set
    End Property

    ''' <summary>
    ''' The most delay every amp of the tree can take (its delay chip channels and its DSP delay);
    ''' 0 for a group without amps.
    ''' </summary>
    Public ReadOnly Property MaxDelay() As Double Implements IGroup.MaxDelay
        Get
            Dim amps As List(Of IAmp) = GetAllAmps()
            If amps.Count = 0 Then Return 0
            Return amps.Min(Function(a) a.MaxDelayPerChannel * If(a.AmpModel.Contains("PM"), 1, 2) + a.UserDelay.Max)
        End Get
    End Property

    Public ReadOnly Property MakeUpGain() As Double Implements IGroup.MakeUpGain
        Get
            Return _MakeUpGain
        End Get
    End Property

    ''' <summary>
    ''' Mute of channel index (0 to 2) as the group last set or found it.
    ''' </summary>
    Public Property Mute(ByVal index As Integer) As Boolean Implements IGroup.Mute
        Get
            Return _Mute(index)
        End Get
        Set(ByVal value As Boolean)
            _Mute(index) = value
        End Set
    End Property

    Public Property Power() As Boolean Implements IGroup.Power
        Get
            Return _Power
        End Get
        Set(ByVal value As Boolean)
            _Power = value
        End Set
    End Property

    Public Property PowerOnDelay() As Integer Implements IGroup.PowerOnDelay
        Get
            Return _PowerOnDelay
        End Get
        Set(ByVal value As Integer)
            _PowerOnDelay = value
        End Set
    End Property

    Public ReadOnly Property Compressor() As CCompressor Implements IGroup.Compressor
        Get
            Return _Compressor
        End Get
    End Property

    Public ReadOnly Property UserEqualizer() As CEqualizer() Implements IAdjustable.UserEqualizer
        Get
            Return _UserEqualizer
        End Get
    End Property

    Public ReadOnly Property UserHighPass() As CPass Implements IAdjustable.UserHighPass
        Get
            Return _UserHighPass
        End Get
    End Property

    Public ReadOnly Property UserLowPass() As CPass Implements IGroup.UserLowPass
        Get
            Return _UserLowPass
        End Get
    End Property

    Public ReadOnly Property UserHighShelf() As CShelf Implements IAdjustable.UserHighShelf
        Get
            Return _UserHighShelf
        End Get
    End Property

    Public ReadOnly Property UserLowShelf() As CShelf Implements IAdjustable.UserLowShelf
        Get
            Return _UserLowShelf
        End Get
    End Property

    Public ReadOnly Property SineTone() As CSineTone Implements IGroup.SineTone
        Get
            Return _SineTone
        End Get
    End Property

    Public ReadOnly Property PinkTone() As CPinkTone Implements IGroup.PinkTone
        Get
            Return _PinkTone
        End Get
    End Property

    Public ReadOnly Property MainInputSelect() As Integer Implements IGroup.MainInputSelect
        Get
            Return _MainInputSelect
        End Get
    End Property

    Public ReadOnly Property AuxChannelSelect() As Integer Implements IGroup.AuxChannelSelect
        Get
            Return _AuxChannelSelect
        End Get
    End Property

    ''' <summary>
    ''' True while any amp of the tree is still syncing its values.
    ''' </summary>
    Public ReadOnly Property Syncing() As Boolean Implements IGroup.Syncing
        Get
            Return GetAllAmps().Any(Function(a) a.Syncing)
        End Get
    End Property

    ''' <summary>
    ''' True when every amp of the group has its input pad on.
    ''' </summary>
    Public Overridable ReadOnly Property InputPadOn() As Boolean
        Get
            Return GetAllAmps().All(Function(a) a.InputPadOn)
        End Get
    End Property

    ''' <summary>
    ''' The temperature of the hottest amp of the group; 0 without amps.
    ''' </summary>
    Public Overridable ReadOnly Property Temperature() As Integer
        Get
            Dim amps As List(Of IAmp) = GetAllAmps()
            If amps.Count = 0 Then Return 0
            Return amps.Max(Function(a) a.Temperature)
        End Get
    End Property

    ''' <summary>
    ''' True when any amp of the tree is online.
    ''' </summary>
    Public ReadOnly Property has_DeviceOnline() As Boolean
        Get
            Return GetAllAmps().Any(Function(a) a.Alive)
        End Get
    End Property

    Public ReadOnly Property has_Iconyx() As Boolean
        Get
            Return GetAllAmps().Any(Function(a) TypeOf a Is IIconyx)
        End Get
    End Property
#End Region

#Region "Set for all members"
    ''' <summary>
    ''' Runs the amp action on every amp and the group action on every subgroup of this group.
    ''' </summary>
    Private Sub ForAll(ByVal AmpAction As Action(Of IAmp), ByVal GroupAction As Action(Of IGroup))
        For Each item As IAdjustable In Members()
            If TypeOf item Is IGroup Then
                GroupAction(CType(item, IGroup))
            ElseIf TypeOf item Is IAmp Then
                AmpAction(CType(item, IAmp))
            End If
        Next
    End Sub

    Public Sub SetAttackTime(ByVal NewValue As Double) Implements IGroup.SetAttackTime
        _Compressor.AttackTime = NewValue
        ForAll(Sub(a)
                   a.UserCompressor.AttackTime = NewValue
                   a.UserCompressor.WriteAttack()
               End Sub, Sub(g) g.SetAttackTime(NewValue))
    End Sub

    Public Sub SetRatio(ByVal NewValue As Double) Implements IGroup.SetRatio
        _Compressor.Ratio = NewValue
        ForAll(Sub(a)
                   a.UserCompressor.Ratio = NewValue
                   a.UserCompressor.WriteRatio()
               End Sub, Sub(g) g.SetRatio(NewValue))
    End Sub

    Public Sub SetRelease(ByVal NewValue As Double) Implements IGroup.SetRelease
        _Compressor.ReleaseTime = NewValue
        ForAll(Sub(a)
                   a.UserCompressor.ReleaseTime = NewValue
                   a.UserCompressor.WriteRelease()
               End Sub, Sub(g) g.SetRelease(NewValue))
    End Sub

    Public Sub SetSoftKnee(ByVal NewValue As Double) Implements IGroup.SetSoftKnee
        _Compressor.SoftKnee = NewValue
        ForAll(Sub(a)
                   a.UserCompressor.SoftKnee = NewValue
                   a.UserCompressor.WriteSoft()
               End Sub, Sub(g) g.SetSoftKnee(NewValue))
    End Sub

    Public Sub SetThreshold(ByVal NewValue As Double) Implements IGroup.SetThreshold
        _Compressor.Threshold = NewValue
        ForAll(Sub(a)
                   a.UserCompressor.Threshold = NewValue
                   a.UserCompressor.WriteThresh()
               End Sub, Sub(g) g.SetThreshold(NewValue))
    End Sub

    Public Sub SetCompressorBypass(ByVal BypassOn As Boolean) Implements IGroup.SetCompressorBypass
        _Compressor.Bypass = BypassOn
        ForAll(Sub(a)
                   a.UserCompressor.Bypass = BypassOn
                   a.UserCompressor.WriteBypass()
               End Sub, Sub(g) g.SetCompressorBypass(BypassOn))
    End Sub

    ''' <summary>
    ''' The make-up gain follows the compressor: amps whose compressor is bypassed keep theirs.
    ''' </summary>
    Public Sub SetMakeUpGain(ByVal NewValue As Double) Implements IGroup.SetMakeUpGain
        _MakeUpGain = NewValue
        ForAll(Sub(a)
                   If a.PostBypassGain Is Nothing OrElse a.UserCompressor.Bypass Then Exit Sub
                   a.PostBypassGain.Value = NewValue
                   a.PostBypassGain.WriteGain()
               End Sub, Sub(g) g.SetMakeUpGain(NewValue))
    End Sub

    ''' <summary>
    ''' EQNum counts from 1, as the attributes EQ1 to EQ8 do.
    ''' </summary>
    Public Sub SetEQBypass(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Implements IGroup.SetEQBypass
        _UserEqualizer(EQNum - 1).Bypass = BypassOn
        ForAll(Sub(a) a.UserEqualizer(EQNum - 1).Bypass = BypassOn, Sub(g) g.SetEQBypass(EQNum, BypassOn))
    End Sub

    Public Sub SetEQFreq(ByVal EQNum As Integer, ByVal NewValue As Double) Implements IGroup.SetEQFreq
        _UserEqualizer(EQNum - 1).Frequency = NewValue
        ForAll(Sub(a)
                   a.UserEqualizer(EQNum - 1).Frequency = NewValue
                   a.UserEqualizer(EQNum - 1).WriteAllValues()
               End Sub, Sub(g) g.SetEQFreq(EQNum, NewValue))
    End Sub

    Public Sub SetEQBndw(ByVal EQNum As Integer, ByVal NewValue As Double) Implements IGroup.SetEQBndw
        _UserEqualizer(EQNum - 1).Bandwidth = NewValue
        ForAll(Sub(a)
                   a.UserEqualizer(EQNum - 1).Bandwidth = NewValue
                   a.UserEqualizer(EQNum - 1).WriteAllValues()
               End Sub, Sub(g) g.SetEQBndw(EQNum, NewValue))
    End Sub

    Public Sub SetEQGain(ByVal EQNum As Integer, ByVal NewValue As Double) Implements IGroup.SetEQGain
        _UserEqualizer(EQNum - 1).Gain = NewValue
        ForAll(Sub(a)
                   a.UserEqualizer(EQNum - 1).Gain = NewValue
                   a.UserEqualizer(EQNum - 1).WriteAllValues()
               End Sub, Sub(g) g.SetEQGain(EQNum, NewValue))
    End Sub

    Public Sub SetHighPassBypass(ByVal BypassOn As Boolean) Implements IGroup.SetHighPassBypass
        _UserHighPass.Bypass = BypassOn
        ForAll(Sub(a) a.UserHighPass.Bypass = BypassOn, Sub(g) g.SetHighPassBypass(BypassOn))
    End Sub

    Public Sub SetHighPassType(ByVal NewType As String) Implements IGroup.SetHighPassType
        _UserHighPass.Type = NewType
        ForAll(Sub(a)
                   a.UserHighPass.Type = NewType
                   a.UserHighPass.WriteFilter()
               End Sub, Sub(g) g.SetHighPassType(NewType))
    End Sub

    Public Sub SetHighPassSlope(ByVal NewSlope As Integer) Implements IGroup.SetHighPassSlope
        _UserHighPass.Slope = NewSlope
        ForAll(Sub(a)
                   a.UserHighPass.Slope = NewSlope
                   a.UserHighPass.WriteFilter()
               End Sub, Sub(g) g.SetHighPassSlope(NewSlope))
    End Sub

    Public Sub SetHighPassFreq(ByVal NewFreq As Double) Implements IGroup.SetHighPassFreq
        _UserHighPass.Frequency = NewFreq
        ForAll(Sub(a)
                   a.UserHighPass.Frequency = NewFreq
                   a.UserHighPass.WriteFilter()
               End Sub, Sub(g) g.SetHighPassFreq(NewFreq))
    End Sub

    Public Sub SetLowPassBypass(ByVal BypassOn As Boolean) Implements IGroup.SetLowPassBypass
        _UserLowPass.Bypass = BypassOn
        ForAll(Sub(a) a.UserLowPass.Bypass = BypassOn, Sub(g) g.SetLowPassBypass(BypassOn))
    End Sub

    Public Sub SetLowPassType(ByVal NewType As String) Implements IGroup.SetLowPassType
        _UserLowPass.Type = NewType
        ForAll(Sub(a)
                   a.UserLowPass.Type = NewType
                   a.UserLowPass.WriteFilter()
               End Sub, Sub(g) g.SetLowPassType(NewType))
    End Sub

    Public Sub SetLowPassSlope(ByVal NewSlope As Integer) Implements IGroup.SetLowPassSlope
        _UserLowPass.Slope = NewSlope
        ForAll(Sub(a)
                   a.UserLowPass.Slope = NewSlope
                   a.UserLowPass.WriteFilter()
               End Sub, Sub(g) g.SetLowPassSlope(NewSlope))
    End Sub

    Public Sub SetLowPassFreq(ByVal NewFreq As Double) Implements IGroup.SetLowPassFreq
        _UserLowPass.Frequency = NewFreq
        ForAll(Sub(a)
                   a.UserLowPass.Frequency = NewFreq
                   a.UserLowPass.WriteFilter()
               End Sub, Sub(g) g.SetLowPassFreq(NewFreq))
    End Sub

    Public Sub SetHighShelfBypass(ByVal BypassOn As Boolean) Implements IGroup.SetHighShelfBypass
        _UserHighShelf.Bypass = BypassOn
        ForAll(Sub(a) a.UserHighShelf.Bypass = BypassOn, Sub(g) g.SetHighShelfBypass(BypassOn))
    End Sub

    Public Sub SetHighShelfFreq(ByVal NewFreq As Double) Implements IGroup.SetHighShelfFreq
        _UserHighShelf.Frequency = NewFreq
        ForAll(Sub(a)
                   a.UserHighShelf.Frequency = NewFreq
                   a.UserHighShelf.WriteFrequency()
               End Sub, Sub(g) g.SetHighShelfFreq(NewFreq))
    End Sub

    ''' <summary>
    ''' A bypassed shelf only keeps the new gain; it is written when the shelf is in use.
    ''' </summary>
    Public Sub SetHighShelfGain(ByVal NewGain As Double) Implements IGroup.SetHighShelfGain
        _UserHighShelf.Gain = NewGain
        ForAll(Sub(a)
                   a.UserHighShelf.Gain = NewGain
                   If Not a.UserHighShelf.Bypass Then a.UserHighShelf.WriteAllValues()
               End Sub, Sub(g) g.SetHighShelfGain(NewGain))
    End Sub

    Public Sub SetLowShelfBypass(ByVal BypassOn As Boolean) Implements IGroup.SetLowShelfBypass
        _UserLowShelf.Bypass = BypassOn
        ForAll(Sub(a) a.UserLowShelf.Bypass = BypassOn, Sub(g) g.SetLowShelfBypass(BypassOn))
    End Sub

    Public Sub SetLowShelfFreq(ByVal NewFreq As Double) Implements IGroup.SetLowShelfFreq
        _UserLowShelf.Frequency = NewFreq
        ForAll(Sub(a)
                   a.UserLowShelf.Frequency = NewFreq
                   a.UserLowShelf.WriteFrequency()
               End Sub, Sub(g) g.SetLowShelfFreq(NewFreq))
    End Sub

    Public Sub SetLowShelfGain(ByVal NewGain As Double) Implements IGroup.SetLowShelfGain
        _UserLowShelf.Gain = NewGain
        ForAll(Sub(a)
                   a.UserLowShelf.Gain = NewGain
                   If Not a.UserLowShelf.Bypass Then a.UserLowShelf.WriteAllValues()
               End Sub, Sub(g) g.SetLowShelfGain(NewGain))
    End Sub

    ''' <summary>
    ''' The main input goes to slot 1 of each amp's input router, as CopyGroupToMe does.
    ''' </summary>
    Public Sub SetInput(ByVal NewInput As Integer) Implements IGroup.SetInput
        _MainInputSelect = NewInput
        ForAll(Sub(a)
                   a.MainInputSelect(1) = NewInput
                   a.MainInputSelect.WriteRouter()
               End Sub, Sub(g) g.SetInput(NewInput))
    End Sub

    ''' <summary>
    ''' The ducker's priority input goes to slot 2 of each amp's input router.
    ''' </summary>
    Public Sub SetDucker(ByVal NewInput As Integer) Implements IGroup.SetDucker
        _AuxChannelSelect = NewInput
        ForAll(Sub(a)
                   a.MainInputSelect(2) = NewInput
                   a.MainInputSelect.WriteRouter()
               End Sub, Sub(g) g.SetDucker(NewInput))
    End Sub

    Public Sub SetDuckerAttack(ByVal NewValue As Double) Implements IGroup.SetDuckerAttack
        _Ducker.AttackTime = NewValue
        ForAll(Sub(a)
                   a.Ducker.AttackTime = NewValue
                   a.Ducker.WriteAttack()
               End Sub, Sub(g) g.SetDuckerAttack(NewValue))
    End Sub

    ''' <summary>
    ''' The noise gate shares the ducker's hold time, as on a single amp.
    ''' </summary>
    Public Sub SetDuckerHold(ByVal NewValue As Double) Implements IGroup.SetDuckerHold
        _Ducker.HoldTime = NewValue
        ForAll(Sub(a)
                   a.Ducker.HoldTime = NewValue
                   a.NoiseGate.HoldTime = NewValue
                   a.Ducker.WriteHold()
                   a.NoiseGate.WriteHoldTime()
               End Sub, Sub(g) g.SetDuckerHold(NewValue))
    End Sub

    Public Sub SetDuckerRelease(ByVal NewValue As Double) Implements IGroup.SetDuckerRelease
        _Ducker.ReleaseTime = NewValue
        ForAll(Sub(a)
                   a.Ducker.ReleaseTime = NewValue
                   a.Ducker.WriteRelease()
               End Sub, Sub(g) g.SetDuckerRelease(NewValue))
    End Sub

    ''' <summary>
    ''' The noise gate shares the ducker's threshold, as on a single amp.
    ''' </summary>
    Public Sub SetDuckerThreshold(ByVal NewValue As Double) Implements IGroup.SetDuckerThreshold
        _Ducker.Threshold = NewValue
        ForAll(Sub(a)
                   a.Ducker.Threshold = NewValue
                   a.NoiseGate.Threshold = NewValue
                   a.Ducker.WriteThresh()
                   a.NoiseGate.WriteThreshold()
               End Sub, Sub(g) g.SetDuckerThreshold(NewValue))
    End Sub

    Public Sub SetDuckerBypass(ByVal DuckerOn As Boolean) Implements IGroup.SetDuckerBypass
        _Ducker.Bypass = Not DuckerOn
        ForAll(Sub(a) a.ToggleDucker(DuckerOn), Sub(g) g.SetDuckerBypass(DuckerOn))
    End Sub

    ''' <summary>
    ''' Moves every member's gain by Diff dB; subgroups move their own gain and pass it on.
    ''' </summary>
    Public Sub SetRelativeGain(ByVal Diff As Double) Implements IGroup.SetRelativeGain
        ForAll(Sub(a)
                   a.UserGain.Value += Diff
                   a.UserGain.WriteGain()
                   CType(a, IAdjustable).RelativeGain = a.UserGain.Value
               End Sub,
               Sub(g)
                   g.Gain += Diff
                   g.RelativeGain = g.Gain
                   g.SetRelativeGain(Diff)
               End Sub)
    End Sub

    ''' <summary>
    ''' Moves every member's delay by Diff ms; subgroups move their own delay and pass it on.
    ''' </summary>
    Public Sub SetRelativeDelay(ByVal Diff As Double) Implements IGroup.SetRelativeDelay
        ForAll(Sub(a)
                   a.TotalDelay += Diff
                   a.SetDelays()
               End Sub,
               Sub(g)
                   g.Delay += Diff
                   g.SetRelativeDelay(Diff)
               End Sub)
    End Sub

    ''' <summary>
    ''' Gives every amp of the tree the same total delay.
    ''' </summary>
    Public Sub SetAbsoluteDelay(ByVal NewDelay As Double) Implements IGroup.SetAbsoluteDelay
        _Delay = NewDelay
        ForAll(Sub(a)
                   a.TotalDelay = NewDelay
                   a.SetDelays()
               End Sub, Sub(g) g.SetAbsoluteDelay(NewDelay))
    End Sub

    Public Function GetLowestGain() As Double Implements IGroup.GetLowestGain
        Return MemberValues(Function(a) a.UserGain.Value, Function(g) g.Gain).DefaultIfEmpty(_Gain).Min
    End Function

    Public Function GetHighestGain() As Double Implements IGroup.GetHighestGain
        Return MemberValues(Function(a) a.UserGain.Value, Function(g) g.Gain).DefaultIfEmpty(_Gain).Max
    End Function

    Public Function GetLowestDelay() As Double Implements IGroup.GetLowestDelay
        Return MemberValues(Function(a) a.TotalDelay, Function(g) g.Delay).DefaultIfEmpty(_Delay).Min
    End Function

    Public Function GetHighestDelay() As Double Implements IGroup.GetHighestDelay
        Return MemberValues(Function(a) a.TotalDelay, Function(g) g.Delay).DefaultIfEmpty(_Delay).Max
    End Function

    ''' <summary>
    ''' One value per direct member: the amp's or the subgroup's own.
    ''' </summary>
    Private Function MemberValues(ByVal AmpValue As Func(Of IAmp, Double), ByVal GroupValue As Func(Of IGroup, Double)) As List(Of Double)
        Dim values As New List(Of Double)
        ForAll(Sub(a) values.Add(AmpValue(a)), Sub(g) values.Add(GroupValue(g)))
        Return values
    End Function

    ''' <summary>
    ''' Routes the amps' audio: 1 normal, 2 sine tone, 3 pink noise.
    ''' </summary>
    Public Sub setTestSelect(ByVal NewSelect As Integer) Implements IGroup.setTestSelect
        _TestSelect = NewSelect
        ForAll(Sub(a)
                   a.AudioTestSelect(1) = NewSelect
                   a.AudioTestSelect.WriteRouter()
               End Sub, Sub(g) g.setTestSelect(NewSelect))
    End Sub

    Public Sub setSineFreq(ByVal NewFreq As Integer) Implements IGroup.setSineFreq
        _SineTone.Frequency = NewFreq
        ForAll(Sub(a)
                   a.SineTone.Frequency = NewFreq
                   a.SineTone.WriteFrequency()
               End Sub, Sub(g) g.setSineFreq(NewFreq))
    End Sub

    Public Sub setSineLevel(ByVal NewLevel As Integer) Implements IGroup.setSineLevel
        _SineTone.Gain = NewLevel
        ForAll(Sub(a)
                   a.SineTone.Gain = NewLevel
                   a.SineTone.WriteGain()
               End Sub, Sub(g) g.setSineLevel(NewLevel))
    End Sub

    Public Sub setPinkLevel(ByVal NewLevel As Integer) Implements IGroup.setPinkLevel
        _PinkTone.Gain = NewLevel
        ForAll(Sub(a)
                   a.PinkTone.Gain = NewLevel
                   a.PinkTone.WriteGain()
               End Sub, Sub(g) g.setPinkLevel(NewLevel))
    End Sub

    Public Sub MuteGroupAll(ByVal MuteOn As Boolean) Implements IGroup.MuteGroupAll
        For i As Integer = 0 To _Mute.Length - 1
            _Mute(i) = MuteOn
        Next
        ForAll(Sub(a)
                   If MuteOn Then a.SendMuteAllOn() Else a.SendMuteAllOff()
               End Sub, Sub(g) g.MuteGroupAll(MuteOn))
    End Sub

    ''' <summary>
    ''' Channel counts from 1 (to 3).
    ''' </summary>
    Public Sub MuteGroupIndiv(ByVal Channel As Integer, ByVal MuteOn As Boolean) Implements IGroup.MuteGroupIndiv
        _Mute(Channel - 1) = MuteOn
        ForAll(Sub(a)
                   Select Case Channel
                       Case 1 : If MuteOn Then a.SendMute1On() Else a.SendMute1Off()
                       Case 2 : If MuteOn Then a.SendMute2On() Else a.SendMute2Off()
                       Case 3 : If MuteOn Then a.SendMute3On() Else a.SendMute3Off()
                   End Select
               End Sub, Sub(g) g.MuteGroupIndiv(Channel, MuteOn))
    End Sub

    Public Sub PowerGroup(ByVal PowerOn As Boolean) Implements IGroup.PowerGroup
        _Power = PowerOn
        ForAll(Sub(a)
                   If PowerOn Then a.SendPowerOn() Else a.SendPowerOff()
               End Sub,
               Sub(g)
                   g.Power = PowerOn
                   g.PowerGroup(PowerOn)
               End Sub)
    End Sub

    Public Sub InputPadGroup(ByVal PadOn As Boolean) Implements IGroup.InputPadGroup
        ForAll(Sub(a) a.InputPadOn = PadOn, Sub(g) g.InputPadGroup(PadOn))
    End Sub

    Public Sub TurnLEDGroupOn() Implements IGroup.TurnLEDGroupOn
        ForAll(Sub(a) a.SendLEDOn(), Sub(g) g.TurnLEDGroupOn())
    End Sub

    Public Sub TurnLEDGroupOff() Implements IGroup.TurnLEDGroupOff
        ForAll(Sub(a) a.SendLEDOff(), Sub(g) g.TurnLEDGroupOff())
    End Sub

    Public Sub SendLockButtons() Implements IGroup.SendLockButtons
        ForAll(Sub(a) a.SendLockButtons(), Sub(g) g.SendLockButtons())
    End Sub

    Public Sub SendUnlockButtons() Implements IGroup.SendUnlockButtons
        ForAll(Sub(a) a.SendUnlockButtons(), Sub(g) g.SendUnlockButtons())
    End Sub

    ''' <summary>
    ''' Each amp saves on a pool thread, as its own autosave does, so the amps save side by side.
    ''' </summary>
    Public Sub SaveToDSP_Group() Implements IGroup.SaveToDSP_Group
        For Each a As IAmp In GetAllAmps()
            Dim amp As IAmp = a
            ThreadPool.UnsafeQueueUserWorkItem(Sub(state) amp.SaveToDSP(False), Nothing)
        Next
    End Sub

    Public Sub ResetDSP_Group() Implements IGroup.ResetDSP_Group
        ForAll(Sub(a) a.ResetDSP(), Sub(g) g.ResetDSP_Group())
    End Sub

    Public Sub SetPowerOnDelay(ByVal NewDelay As Integer) Implements IGroup.SetPowerOnDelay
        _PowerOnDelay = NewDelay
        For Each g As IGroup In SubGroups()
            g.SetPowerOnDelay(NewDelay)
        Next
    End Sub

    ''' <summary>
    ''' Toggles the fault relay of each amp whose default relay state is not the one asked for.
    ''' </summary>
    Public Sub SetDefaultRelayOn(ByVal RelayOn As Boolean) Implements IGroup.SetDefaultRelayOn
        ForAll(Sub(a)
                   If a.Alive AndAlso a.DefaultFaultOn <> RelayOn Then a.SendToggleRelay()
               End Sub, Sub(g) g.SetDefaultRelayOn(RelayOn))
    End Sub

    ''' <summary>
    ''' The group counts as powered when any member is; a group without members keeps its state.
    ''' </summary>
    Public Sub CheckPowerStatus() Implements IGroup.CheckPowerStatus
        Dim states As New List(Of Boolean)
        ForAll(Sub(a) states.Add(a.PowerOn),
               Sub(g)
                   g.CheckPowerStatus()
                   states.Add(g.Power)
               End Sub)
        If states.Count > 0 Then _Power = states.Contains(True)
    End Sub

    ''' <summary>
    ''' A channel counts as muted when it is muted in any member.
    ''' </summary>
    Public Sub CheckAllMuteStatus() Implements IGroup.CheckAllMuteStatus
        For i As Integer = 0 To _Mute.Length - 1
            Dim channel As Integer = i
            Dim states As New List(Of Boolean)
            ForAll(Sub(a) states.Add(a.MutesOn(channel)),
                   Sub(g)
                       g.CheckAllMuteStatus()
                       states.Add(g.Mute(channel))
                   End Sub)
            If states.Count > 0 Then _Mute(i) = states.Contains(True)
        Next
    End Sub
#End Region

#Region "Devices"
    ''' <summary>
    ''' Brings amps online or offline as the network finds or loses them, follows their address
    ''' changes and hands the controller to amps read from a project; also run once as
    ''' checkAssignedIPs after a project is read or the adapter changes. Amps switched off by the
    ''' user (Killed) and amps without a MAC are left alone.
    ''' </summary>
    Public Sub CheckChanges(ByVal Comm As CommController) Implements IGroup.CheckChanges, IGroup.checkAssignedIPs
        For Each a As IAmp In GetAllAmps()
            Try
                If String.IsNullOrEmpty(a.MACAddress(0)) Or a.Killed Then Continue For
                If a.CommController Is Nothing Then a.CommController = Comm
                If Comm.DeviceOnline(a.MACAddress(0)) Then
                    Dim ip As String = Comm.GetDeviceIP(a.MACAddress(0))
                    If ip <> "" And ip <> a.IPAddress Then a.IPAddress = ip
                    If Not a.Alive Then a.Online()
                ElseIf a.Alive Then
                    a.Offline()
                End If
            Catch
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Has every online amp handle what its microcontroller sent.
    ''' </summary>
    Public Sub CheckSerial() Implements IGroup.CheckSerial
        For Each a As IAmp In GetAllAmps()
            Try
                If a.Alive Then a.CheckSerial()
            Catch
            End Try
        Next
    End Sub

    Public Sub RegisterVariables() Implements IGroup.RegisterVariables
        For Each a As IAmp In GetAllAmps()
            a.RegisterVariables()
        Next
    End Sub

    Public Sub RaiseSyncStart() Implements IGroup.RaiseSyncStart
        For Each a As IAmp In GetAllAmps()
            a.RaiseSyncStart()
        Next
    End Sub

    ''' <summary>
    ''' Reads every amp's values from its device; IconyxPresets is handed to each amp.
    ''' </summary>
    Public Sub pullAmpValues(ByVal IconyxPresets As Boolean) Implements IGroup.pullAmpValues
        For Each a As IAmp In GetAllAmps()
            a.pullAllValues(IconyxPresets)
        Next
    End Sub

    Public Sub pushAmpValues(ByVal IconyxPresets As Boolean) Implements IGroup.pushAmpValues
        For Each a As IAmp In GetAllAmps()
            a.pushAllValues(IconyxPresets)
        Next
    End Sub

    Public Sub CheckDirty(ByVal MaxTime As Integer) Implements IAdjustable.CheckDirty
        For Each item As IAdjustable In Members()
            item.CheckDirty(MaxTime)
        Next
    End Sub

    ''' <summary>
    ''' Writes each amp's mode and rate; True when every amp took it.
    ''' </summary>
    Public Function SetModeRate(ByVal TurnOffDSP As Boolean) As Boolean Implements IAdjustable.SetModeRate
        Dim ok As Boolean = True
        For Each item As IAdjustable In Members()
            ok = item.SetModeRate(TurnOffDSP) And ok
        Next
        Return ok
    End Function

    ''' <summary>
    ''' Tells the views to re-file this group's members under its new place.
    ''' </summary>
    Public Sub UpdateGrouping() Implements IAdjustable.UpdateMyGrouping, IAdjustable.UpdateGrouping
        RaiseEvent UpdateMyGrouping()
    End Sub
#End Region

#Region "Project file"
    ''' <summary>
    ''' Writes this group as a "Group" element, name first, its own settings and then its members.
    ''' False on any error.
    ''' </summary>
    Public Function WriteProjectStats(ByRef outfile As XmlWriter) As Boolean Implements IGroup.WriteProjectStats
        Try
            outfile.WriteStartElement("Group")
            outfile.WriteAttributeString("name", _Name)
            outfile.WriteAttributeString("array", (TypeOf Me Is CICArray).ToString)
            outfile.WriteElementString("location", _Location)
            outfile.WriteElementString("locationX", _FormLocation.X.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("locationY", _FormLocation.Y.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("gain", _Gain.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("relativegain", _RelativeGain.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("delay", _Delay.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("makeupgain", _MakeUpGain.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("power", _Power.ToString)
            outfile.WriteElementString("mute", String.Join(" ", _Mute.Select(Function(m) m.ToString)))
            outfile.WriteElementString("powerondelay", _PowerOnDelay.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("maininput", _MainInputSelect.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("auxchannel", _AuxChannelSelect.ToString(CultureInfo.InvariantCulture))
            outfile.WriteElementString("inuse", String.Join(" ", Attributes.Where(Function(a) isAttributeInUse(a))))
            outfile.WriteElementString("enabled", String.Join(" ", Attributes.Where(Function(a) isAttributeEnabled(a))))
            outfile.WriteStartElement("usercompressor")
            _Compressor.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("ducker")
            _Ducker.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userhighpass")
            _UserHighPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowpass")
            _UserLowPass.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userhighshelf")
            _UserHighShelf.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("userlowshelf")
            _UserLowShelf.Write_Stats(outfile)
            outfile.WriteEndElement()
            For c As Integer = 0 To _UserEqualizer.Length - 1
                outfile.WriteStartElement("userequalizer" & (c + 1).ToString)
                _UserEqualizer(c).Write_Stats(outfile)
                outfile.WriteEndElement()
            Next
            outfile.WriteStartElement("sinetest")
            _SineTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            outfile.WriteStartElement("pinktest")
            _PinkTone.Write_Stats(outfile)
            outfile.WriteEndElement()
            For Each item As IAdjustable In Members()
                If TypeOf item Is IGroup Then
                    If Not CType(item, IGroup).WriteProjectStats(outfile) Then Return False
                ElseIf TypeOf item Is IAmp Then
                    If Not CType(item, IAmp).WriteProjectStats(outfile) Then Return False
                End If
            Next
            outfile.WriteEndElement()
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads what WriteProjectStats wrote. The reader starts inside the "Group" element, on the
    ''' node after its start tag, and is left on the group's end tag. Amps are made offline from
    ''' their model and version, keep both and the inventory data of the model until a device read
    ''' replaces them (as a unit added offline does), and read their own element, from its start
    ''' tag to its end tag.
    ''' </summary>
    Public Sub ReadProjectStats(ByRef infile As XmlReader) Implements IGroup.ReadProjectStats
        If infile.NodeType = XmlNodeType.EndElement Then Exit Sub
        Dim depth As Integer = infile.Depth
        While Not infile.EOF AndAlso Not (infile.NodeType = XmlNodeType.EndElement And infile.Depth < depth)
            If infile.NodeType = XmlNodeType.Element Then
                Select Case infile.Name
                    Case "location" : _Location = infile.ReadString
                    Case "locationX" : _FormLocation.X = Integer.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "locationY" : _FormLocation.Y = Integer.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "gain" : _Gain = Double.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "relativegain" : _RelativeGain = Double.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "delay" : _Delay = Double.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "makeupgain" : _MakeUpGain = Double.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "power" : _Power = Boolean.Parse(infile.ReadString)
                    Case "mute"
                        Dim mutes() As String = infile.ReadString.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                        For i As Integer = 0 To Math.Min(mutes.Length, _Mute.Length) - 1
                            _Mute(i) = Boolean.Parse(mutes(i))
                        Next
                    Case "powerondelay" : _PowerOnDelay = Integer.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "maininput" : _MainInputSelect = Integer.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "auxchannel" : _AuxChannelSelect = Integer.Parse(infile.ReadString, CultureInfo.InvariantCulture)
                    Case "inuse" : ReadTable(_InUseTable, infile.ReadString)
                    Case "enabled" : ReadTable(_EnabledTable, infile.ReadString)
                    Case "usercompressor" : If StepIn(infile) Then _Compressor.Read_Stats(infile)
                    Case "ducker" : If StepIn(infile) Then _Ducker.Read_Stats(infile)
                    Case "userhighpass" : If StepIn(infile) Then _UserHighPass.Read_Stats(infile)
                    Case "userlowpass" : If StepIn(infile) Then _UserLowPass.Read_Stats(infile)
                    Case "userhighshelf" : If StepIn(infile) Then _UserHighShelf.Read_Stats(infile)
                    Case "userlowshelf" : If StepIn(infile) Then _UserLowShelf.Read_Stats(infile)
                    Case "sinetest" : If StepIn(infile) Then _SineTone.Read_Stats(infile)
                    Case "pinktest" : If StepIn(infile) Then _PinkTone.Read_Stats(infile)
                    Case "Amp"
                        Dim amp As IAmp = AmpFactory.CreateUnit(infile.GetAttribute("model"), infile.GetAttribute("version"))
                        amp.UnitModel = infile.GetAttribute("model")
                        amp.DSPversion = infile.GetAttribute("version")
                        amp.ParseUnitModel()
                        amp.ReadProjectStats(infile)
                        AddToGroup(amp)
                    Case "Group"
                        Dim g As CGroup
                        If infile.GetAttribute("array") = True.ToString Then g = New CICArray(infile.GetAttribute("name")) Else g = New CGroup(infile.GetAttribute("name"))
                        infile.Read()
                        g.ReadProjectStats(infile)
                        AddToGroup(g)
                    Case Else
                        If infile.Name.StartsWith("userequalizer") Then
                            Dim index As Integer = Integer.Parse(infile.Name.Substring(13), CultureInfo.InvariantCulture) - 1
                            If index >= 0 And index < _UserEqualizer.Length AndAlso StepIn(infile) Then _UserEqualizer(index).Read_Stats(infile)
                        End If
                End Select
            End If
            If infile.NodeType = XmlNodeType.EndElement And infile.Depth < depth Then Exit While
            infile.Read()
        End While
    End Sub

    ''' <summary>
    ''' Steps from a block's start tag into its content, where the block's Read_Stats starts; it
    ''' stops on the block's end tag. False for an empty element.
    ''' </summary>
    Private Shared Function StepIn(ByVal infile As XmlReader) As Boolean
        If infile.IsEmptyElement Then Return False
        infile.Read()
        Return True
    End Function

    Private Shared Sub ReadTable(ByVal Table As Hashtable, ByVal Names As String)
        Dim listed() As String = Names.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        For Each attribute As String In Attributes
            Table(attribute) = listed.Contains(attribute)
        Next
    End Sub
#End Region

#Region "Remote control"
    ''' <summary>
    ''' Answers a data request for the group: Name, Gain, Delay, Power, Mute (attribute channel
    ''' 1 to 3) or Members (the members' names). Anything else gets an Error element.
    ''' </summary>
    Public Function ProcessRemoteDataRequest(ByVal Request As XmlNode) As XmlNode Implements IGroup.ProcessRemoteDataRequest
        Dim doc As New XmlDocument
        Dim answer As XmlElement = doc.CreateElement(Request.Name)
        Select Case Request.Name
            Case "Name" : answer.InnerText = _Name
            Case "Gain" : answer.InnerText = _Gain.ToString(CultureInfo.InvariantCulture)
            Case "Delay" : answer.InnerText = _Delay.ToString(CultureInfo.InvariantCulture)
            Case "Power" : answer.InnerText = _Power.ToString
            Case "Mute"
                Dim channel As Integer = RemoteChannel(Request, _Mute.Length)
                If channel < 0 Then Return RemoteError(doc, "ChannelNotFound")
                answer.SetAttribute("channel", (channel + 1).ToString)
                answer.InnerText = _Mute(channel).ToString
            Case "Members"
                For Each item As IAdjustable In Members()
                    Dim member As XmlElement = doc.CreateElement(If(TypeOf item Is IGroup, "Group", "Amp"))
                    member.SetAttribute("name", item.Name)
                    answer.AppendChild(member)
                Next
            Case Else
                Return RemoteError(doc, "UnknownDataRequest")
        End Select
        Return answer
    End Function

    ''' <summary>
    ''' Carries out a setting request for the group: Gain (every member moves by the change),
    ''' Power, or Mute (attribute channel 1 to 3, or all channels without it); the answer is the
    ''' new value, as a data request would give it.
    ''' </summary>
    Public Function ProcessRemoteSettingRequest(ByVal Request As XmlNode) As XmlNode Implements IGroup.ProcessRemoteSettingRequest
        Dim doc As New XmlDocument
        Try
            Select Case Request.Name
                Case "Gain"
                    Dim newGain As Double = Double.Parse(Request.InnerText, CultureInfo.InvariantCulture)
                    SetRelativeGain(newGain - _Gain)
                    _Gain = newGain
                    _RelativeGain = newGain
                Case "Power"
                    PowerGroup(Boolean.Parse(Request.InnerText))
                Case "Mute"
                    Dim muteOn As Boolean = Boolean.Parse(Request.InnerText)
                    If Request.Attributes("channel") Is Nothing Then
                        MuteGroupAll(muteOn)
                    ElseIf RemoteChannel(Request, _Mute.Length) < 0 Then
                        Return RemoteError(doc, "ChannelNotFound")
                    Else
                        MuteGroupIndiv(RemoteChannel(Request, _Mute.Length) + 1, muteOn)
                    End If
                Case Else
                    Return RemoteError(doc, "UnknownSettingRequest")
            End Select
        Catch
            Return RemoteError(doc, "BadValue")
        End Try
        Return ProcessRemoteDataRequest(Request)
    End Function

    ''' <summary>
    ''' The request's channel attribute (1 to Channels) as an index from 0; -1 when missing or out
    ''' of range. Amps answer their requests with the same rules.
    ''' </summary>
    Friend Shared Function RemoteChannel(ByVal Request As XmlNode, ByVal Channels As Integer) As Integer
        Dim channel As Integer
        If Request.Attributes("channel") Is Nothing OrElse Not Integer.TryParse(Request.Attributes("channel").Value, channel) Then Return -1
        If channel < 1 Or channel > Channels Then Return -1
        Return channel - 1
    End Function

    Friend Shared Function RemoteError(ByVal Doc As XmlDocument, ByVal Message As String) As XmlNode
        Dim node As XmlElement = Doc.CreateElement("Error")
        node.InnerText = Message
        Return node
    End Function
#End Region
End Class
