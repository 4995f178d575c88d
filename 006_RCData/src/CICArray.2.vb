' Groups IIconyx amplifier objects into one array and presents them to callers as a single device.
' Read-only state is folded across members: all, any, maximum, or one common value, with a
' fallback such as 255, 0, -1 or "v0" when members disagree. Most commands go to every member, and
' board-level calls go to each eight-driver board index of each member. The first accepted member
' fixes ICType, and each accepted add or insert, or a delete that leaves members behind,
' re-derives the owned RHArray's ArrayType and clears its lobes and BeamWare1Properties. Preset
' work runs in order: PresetDataMatch checks the members agree and copies the first member's raw
' metadata, RefreshPresetsMetadata turns that copy into display rows, and the writers push data
' back to hardware from a BackgroundWorker.
Imports BeamWare2.Communication
Imports BeamWare2.Objects
Imports BwBase
Imports System.Math
Imports System.IO
Public Class CICArray
    Inherits CGroup

    ''' <summary>
    ''' Model string that gates membership; "Unknown" means no member has fixed it yet, so
    ''' AddToGroup and Insert accept any IIconyx.
    ''' </summary>
    Private _icType As String = "Unknown"
    ''' <summary>
    ''' 128-byte hardware block loaded from a file; the property setter swaps the reference without
    ''' checking its length.
    ''' </summary>
    Private _hwDataFromFile(127) As Byte
    ''' <summary>
    ''' 128-byte extra block loaded from a file, the same size ApplyBW1ExtraData needs for its base
    ''' layout.
    ''' </summary>
    Private _hwExtraFromFile(127) As Byte
    ''' <summary>
    ''' 256-byte block loaded from a file; unlike the other two, it is twice 128 bytes.
    ''' </summary>
    Private _hwFPFromFile(255) As Byte
    ''' <summary>
    ''' Display rows rebuilt by RefreshPresetsMetadata, each holding a preset label, name, lobe
    ''' summary and a Y/N DSP flag; PresetDataMatch clears it first and may replace it with the
    ''' first member's list.
    ''' </summary>
    Private _presetsMetadata As New List(Of String())
    ''' <summary>
    ''' Copy of the first member's raw preset entries, set only when PresetDataMatch succeeds;
    ''' RefreshPresetsMetadata reads only from this list.
    ''' </summary>
    Private _presetsRawMetadata As New List(Of IIconyx.PresetData)
    ''' <summary>
    ''' Model of the whole array, owned by this group; CheckType and DelFromGroup keep its ArrayType
    ''' in step with ICType and the member count.
    ''' </summary>
    Private _Array As New RHArray(New RHProject)

    Public Sub New()
        MyBase.New()
        ' The keys are copied into an array first, so the loop writes to the tables without
        ' enumerating the live key collection it is changing.
        Dim keys(_InUseTable.Keys.Count - 1) As String
        _InUseTable.Keys.CopyTo(keys, 0)
        For Each x As String In keys
            ' Only the parameterless constructor also marks every attribute enabled; the named
            ' constructor below sets only the in-use flags.
            _EnabledTable(x) = True
            _InUseTable(x) = True
        Next
    End Sub

    Public Sub New(ByVal newName As String)
        MyBase.New(newName)
        ' Uses the same copy-then-write pattern as the parameterless constructor, but leaves
        ' _EnabledTable as the base class set it.
        Dim keys(_InUseTable.Keys.Count - 1) As String
        _InUseTable.Keys.CopyTo(keys, 0)
        For Each item As String In keys
            _InUseTable(item) = True
        Next
    End Sub

    Public Property ICType As String
        Get
            Return _icType
        End Get
        Set(value As String)
            'Adding any more array models will require changes in this class and
            'SCSystem.cs
            Select Case value
                ' Any value not in this list is ignored without error, so ICType keeps its
                ' previous value; CheckType and AddToGroup rely on seeing only these strings.
                Case "IconyxR", "ICR", "Iconyx16/8R", "IC16/8R", "ICLiveR", "ICL-FR", "ICSquaredR", "Unknown"
                    _icType = value
            End Select
        End Set
    End Property

    Public ReadOnly Property RHArray As RHArray
        Get
            Return _Array
        End Get
    End Property

    Public Property Steering() As Boolean
        Get
            ' Reports True as soon as any one member is steering, so a partly steered array reads
            ' as on; the setter writes the same value to every member.
            For Each IconyxAmp As IIconyx In _Objects
                If IconyxAmp.Steering = True Then Return True
            Next
            Return False 'if Steering is off for all amps, return off
        End Get
        Set(value As Boolean)
            For Each IconyxAmp As IIconyx In _Objects
                IconyxAmp.Steering = value
            Next
        End Set
    End Property

    Public Property HardwareDataFromFile() As Byte()
        Get
            Return _hwDataFromFile
        End Get
        Set(value As Byte())
            _hwDataFromFile = value
        End Set
    End Property

    Public Property HardwareExtraDataFromFile() As Byte()
        Get
            Return _hwExtraFromFile
        End Get
        Set(value As Byte())
            _hwExtraFromFile = value
        End Set
    End Property

    Public Property HardwareFPDataFromFile() As Byte()
        Get
            Return _hwFPFromFile
        End Get
        Set(value As Byte())
            _hwFPFromFile = value
        End Set
    End Property

#Region "Icon buttons"
    'The following functions will iterate through the array and evaluate
    'the state of the states of the buttons
    Public ReadOnly Property Drivers As UInteger
        Get
            ' Each member counts as eight drivers, so three members give 24;
            ' RefreshPresetsMetadata picks its preset offset from this total.
            Return _Objects.Count * 8
        End Get
    End Property

    Public ReadOnly Property ButtonsLocked As Boolean
        Get
            ' Unlike Steering, this needs every member locked; a single unlocked member makes the
            ' array read unlocked, and an empty group reads locked.
            For Each IconyxAmp As IIconyx In _Objects
                If IconyxAmp.ButtonsLocked = False Then Return False
            Next
            'if button locked is enabled for all amps, return locked
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property InputPadOn() As Boolean
        Get
            ' All members must have the pad on, and with no members the loop never runs, so the
            ' result is True.
            For Each Amp As IAmp In _Objects
                If Amp.InputPadOn = False Then Return False
            Next
            'if input pad is on for all amps, return on
            Return True
        End Get
    End Property

    Public ReadOnly Property SevenSegDisplayOn() As Boolean
        Get
            ' True if any member shows the display.
            For Each IconyxAmp As IIconyx In _Objects
                If IconyxAmp.SevenSegDisplayOn = True Then Return True
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property RotaryConnected() As Boolean
        Get
            For Each IconyxAmp As IIconyx In _Objects
                ' True only when every member reports a rotary connection; an empty group gives
                ' True.
                If IconyxAmp.RotaryConnected = False Then Return False
            Next
            Return True
        End Get
    End Property

    Public ReadOnly Property SevenSegDotsOn As Boolean
        Get
            ' True if any member's dots are on.
            For Each IconyxAmp As IIconyx In _Objects
                If IconyxAmp.SevenSegDotsOn = True Then Return True
            Next
            'if 7-seg dots is off for all amps, return off
            Return False
        End Get
    End Property

    Public ReadOnly Property CurrentSevenSegmentDigit As Integer
        Get
            ' -1 means no members, or members showing different digits.
            If _Objects.Count = 0 Then Return -1

            ' The first member's digit is the reference, and the loop compares it with every
            ' member, including the first.
            Dim digit As Integer = CType(_Objects(0), IIconyx).CurrentSevenSegmentDigit
            For Each IconyxAmp As IIconyx In _Objects
                If digit <> IconyxAmp.CurrentSevenSegmentDigit Then Return -1
            Next

            Return digit
        End Get
    End Property
#End Region

#Region "Array Properties"
    Public Overrides ReadOnly Property Temperature() As Integer
        Get
            ' Returns the hottest member's reading, starting from member 0 so negative values
            ' still compare correctly; 0 only for an empty group.
            If _Objects.Count = 0 Then Return 0
            Dim maxTemp As Integer = CType(_Objects.Item(0), IAmp).Temperature
            For Each IconyxAmp As IAmp In _Objects
                If maxTemp < IconyxAmp.Temperature Then maxTemp = IconyxAmp.Temperature
            Next
            Return maxTemp
        End Get
    End Property

    Public ReadOnly Property PresetsMetadata() As List(Of String())
        Get
            Return _presetsMetadata
        End Get
    End Property
#End Region

#Region "Queue Functions"

    ''' <summary>
    ''' AndAlso makes sure the IAmp cast runs only on IIconyx items; the model test then lets
    ''' through any model while ICType is "Unknown", and after that only the matching model.
    ''' </summary>
    Public Overrides Sub AddToGroup(ByRef NewItem As IAdjustable)
        'Only add amplifiers to group
        If TypeOf (NewItem) Is IIconyx AndAlso ((ICType = "Unknown") Or (ICType = CType(NewItem, IAmp).AmpModel)) Then
            MyBase.AddToGroup(NewItem)
            ' The first accepted member fixes ICType, but only if its AmpModel is a value the
            ' setter accepts; otherwise ICType stays "Unknown" and the next item is tested as if
            ' the group were empty.
            If ICType = "Unknown" Then ICType = CType(NewItem, IAmp).AmpModel
            CheckType()
        End If
    End Sub

    Public Overrides Sub Insert(ByVal index As Integer, ByRef NewItem As IAdjustable)
        'Only add amplifiers to group
        If TypeOf (NewItem) Is IIconyx AndAlso ((ICType = "Unknown") Or (ICType = CType(NewItem, IAmp).AmpModel)) Then
            ' Same model gate as AddToGroup; the base class places the item at index, which
            ' BubbleSort relies on to move a member one slot.
            MyBase.Insert(index, NewItem)
            If ICType = "Unknown" Then ICType = CType(NewItem, IAmp).AmpModel
            CheckType()
        End If
    End Sub

    Public Overrides Sub DelFromGroup(ByRef RemItem As IAdjustable)
        MyBase.DelFromGroup(RemItem)
        ' Emptying the group resets both the model string and ArrayType, so the next added amp can
        ' be of any model.
        If _Objects.Count = 0 Then
            ICType = "Unknown"
            _Array.ArrayType = RHArrayType.Unknown
        Else
            CheckType()
        End If
    End Sub

    ''' <summary>
    ''' Maps ICType and the member count to an RHArrayType. For example, "ICR" with 6 members gives
    ''' IconyxHybridDouble, and "ICSquaredR" with 10 gives IconyxSquareDeka. A count with no case,
    ''' such as "ICR" with 5 or 7, or any unlisted model, leaves ArrayType unchanged.
    ''' </summary>
    Private Sub CheckType()
        Select Case ICType
            Case "ICLiveR", "ICL-FR"
                Select Case _Objects.Count
                    Case 1 : _Array.ArrayType = RHArrayType.ICLiveSingle
                    Case 2 : _Array.ArrayType = RHArrayType.ICLiveDouble
                    Case 3 : _Array.ArrayType = RHArrayType.ICLiveTriple
                End Select
            Case "IC16/8R"
                Select Case _Objects.Count
                    Case 1 : _Array.ArrayType = RHArrayType.IC16_8_Single
                    Case 2 : _Array.ArrayType = RHArrayType.IC16_8_Double
                End Select
            Case "ICR"
                Select Case _Objects.Count
                    Case 1 : _Array.ArrayType = RHArrayType.IconyxAsymCardioidSingle
                    Case 2 : _Array.ArrayType = RHArrayType.IconyxCardioidDouble
                    Case 3 : _Array.ArrayType = RHArrayType.IconyxCardioidTriple
                    Case 4 : _Array.ArrayType = RHArrayType.IconyxCardioidQuad
                    Case 6 : _Array.ArrayType = RHArrayType.IconyxHybridDouble
                    Case 8
                        _Array.ArrayType = RHArrayType.HybridT
                    Case 5, 7
                End Select
            Case "ICSquare", "ICSquaredR"
                Select Case _Objects.Count
                    Case 1 : _Array.ArrayType = RHArrayType.IconyxSquareSingle
                    Case 2 : _Array.ArrayType = RHArrayType.IconyxSquareDouble
                    Case 3 : _Array.ArrayType = RHArrayType.IconyxSquareTriple
                    Case 4 : _Array.ArrayType = RHArrayType.IconyxSquareQuad
                    Case 5 : _Array.ArrayType = RHArrayType.IconyxSquareQuint
                    Case 6 : _Array.ArrayType = RHArrayType.IconyxSquareHexa
                    Case 8 : _Array.ArrayType = RHArrayType.IconyxSquareOcta
                    Case 10 : _Array.ArrayType = RHArrayType.IconyxSquareDeka
                    Case 12
                        _Array.ArrayType = RHArrayType.IconyxSquareDodeca
                End Select
        End Select
        ' Each membership change discards the computed lobes and BeamWare1Properties, because they
        ' no longer match the new ArrayType; any exception from clearing is swallowed, so a
        ' missing lobe list doesn't stop the add or delete.
        Try
            _Array.Lobes.Clear()
            _Array.BeamWare1Properties = Nothing
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Icon Def"

    Public Sub EnableSevenSegmentDots()
        For Each IconyxAMp As IIconyx In _Objects
            IconyxAMp.EnableSevenSegmentDots()
        Next
    End Sub

    ''' <summary>
    ''' Picks the largest version string by plain string comparison, character by character; "v0.00"
    ''' comes back only when no member reports a larger string or the group is empty.
    ''' </summary>
    Public Function MicroCversion() As String
        'Returns the version number of the microcontroller.
        Dim version As String = "v0.00"
        For Each IconyxAmp As IAmp In _Objects
            If IconyxAmp.MicroCversion > version Then version = IconyxAmp.MicroCversion
        Next
        Return version
    End Function
#End Region

    ''' <summary>
    ''' Checks that all members' hardware data agree in bytes 29 through 108 only (GetRange(29,
    ''' 80)), then returns member 0's full array, so bytes outside that span can differ between
    ''' members. Any mismatch or an empty group gives 256 zero bytes. GetRange throws if either
    ''' array is shorter than 109 bytes.
    ''' </summary>
    Public Function HardwareData() As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareData(0)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareData(0)
                If Not System.Linq.Enumerable.SequenceEqual(System.Linq.Enumerable.ToList(array).GetRange(29, 80).ToArray, _
                                                            System.Linq.Enumerable.ToList(thisHwData).GetRange(29, 80).ToArray) Then
                    Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    ''' <summary>
    ''' Unlike HardwareData, this needs every byte equal, lengths included; on any difference or no
    ''' members it returns 256 zero bytes.
    ''' </summary>
    Public Function HardwareExtraData() As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareExtraData(0)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareExtraData(0)
                If Not System.Linq.Enumerable.SequenceEqual(array, thisHwData) Then
                    Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    ''' <summary>
    ''' Same whole-array rule as HardwareExtraData, applied to each member's FP block.
    ''' </summary>
    Public Function HardwareFPData() As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareFPData(0)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareFPData(0)
                If Not System.Linq.Enumerable.SequenceEqual(array, thisHwData) Then
                    Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    ''' <summary>
    ''' Preset-specific form of HardwareData: it compares the same bytes 29 through 108 of each
    ''' member's data for that preset and returns member 0's array when they agree.
    ''' </summary>
    Public Function HardwareData(ByVal preset As Byte) As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareData(0, preset)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareData(0, preset)
                If Not System.Linq.Enumerable.SequenceEqual(System.Linq.Enumerable.ToList(array).GetRange(29, 80).ToArray, _
                                                            System.Linq.Enumerable.ToList(thisHwData).GetRange(29, 80).ToArray) Then
                    Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    ''' <summary>
    ''' Preset-specific form of HardwareExtraData; every byte must match.
    ''' </summary>
    Public Function HardwareExtraData(ByVal preset As Byte) As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareExtraData(0, preset)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareExtraData(0, preset)
                If Not System.Linq.Enumerable.SequenceEqual(array, thisHwData) Then
                    Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    ''' <summary>
    ''' Preset-specific form of HardwareFPData; every byte must match.
    ''' </summary>
    Public Function HardwareFPData(ByVal preset As Byte) As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareFPData(0, preset)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareFPData(0, preset)
                If Not System.Linq.Enumerable.SequenceEqual(array, thisHwData) Then
                    Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    ''' <summary>
    ''' Unlike the hardware functions, this allows small differences. A member whose block has a
    ''' different length fails at once, and more than 10 differing bytes against member 0 also
    ''' fails, so 3 differing bytes still return member 0's block. On failure it returns 256 zero
    ''' bytes, and CopyPreset reads that as an empty preset.
    ''' </summary>
    Public Function PresetDSPData(preset As Byte, address As Byte) As Byte()
        'THIS IS AN ARRAY FUNCTION BUT WE ONLY DERIVE THE ARRAY'S CONFIGURATION 
        'FROM WHAT'S WRITTEN IN MEMORY ON THE AMPS (assuming it's the same in all)
        Dim curHwData As Byte() = New Byte(255) {}
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).PresetDSPData(0, preset, address)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisDSPData As Byte()
                thisDSPData = CType(_Objects(i), IIconyx).PresetDSPData(0, preset, address)
                If array.Count <> thisDSPData.Count Then
                    'different part number
                    Return curHwData
                Else
                    Dim mismatches As Integer = 0
                    For j As Integer = 0 To array.Count - 1
                        If array(j) <> thisDSPData(j) Then mismatches += 1
                    Next
                    ' The count is per member against member 0, so two members each differing by
                    ' 10 bytes from member 0 still pass.
                    If mismatches > 10 Then Return curHwData
                End If
            Next
            'if hardware data is equal on all amps, return the array s data
            Return array
        End If
        Return curHwData
    End Function

    Public Sub EnableSevenSegmentDisplay()
        Dim IconyxAmp As IIconyx
        ' Goes by index and casts each member to IIconyx, so a member that isn't IIconyx throws
        ' InvalidCastException here.
        For j As Integer = 0 To _Objects.Count - 1
            IconyxAmp = CType(_Objects(j), IIconyx)
            IconyxAmp.EnableSevenSegmentDisplay()
        Next
    End Sub
    Public Sub DisableSevenSegmentDisplay()
        Dim IconyxAmp As IIconyx
        For j As Integer = 0 To _Objects.Count - 1
            IconyxAmp = CType(_Objects(j), IIconyx)
            IconyxAmp.DisableSevenSegmentDisplay()
        Next
    End Sub

    'Not sure all of this should be here but creating a sort of hard-coded type
    'definition system to guide robust boards and array changes can only help.
    Public Sub WriteData(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'We need to flip sort of array around to get column data into _Objects properly
        Dim a As Object() = CType(e.Argument, Object())
        ' e.Argument must be an Object array: element 0 is the column list and element 1 is passed
        ' on unchanged to each member's WriteData.
        Dim columns As List(Of RHColumn) = CType(a(0), List(Of RHColumn))

        Dim sstr As String = ""
        Dim s As New List(Of String)
        Dim worker As System.ComponentModel.BackgroundWorker
        worker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' Every member is first shown as waiting at 0 percent, from the last member back to the
        ' first, before any write starts.
        If Not Object.Equals(worker, Nothing) Then
            For j As Integer = _Objects.Count - 1 To 0 Step -1
                worker.ReportProgress(0, "Waiting..." + Environment.NewLine + "[" + CType(_Objects(j), IAmp)(0) + "]")
            Next
        End If

        ' Members are written from the last index down to 0. Member i gets columns(Count - 1 - i),
        ' so with 3 members, member 2 gets column 0 and member 0 gets column 2.
        For i As Integer = _Objects.Count - 1 To 0 Step -1
            Dim column As New List(Of RHColumn)
            column.Add(columns(_Objects.Count - 1 - i))
            Dim curAmp As IIconyx = CType(_Objects(i), IIconyx)
            Dim oldMC As Boolean = False
            Try
                ' Characters 1 to 4 of the version string are parsed, so "v4.10" gives 4.1 and
                ' sets oldMC; a short string or a failed parse leaves it False without stopping
                ' the write.
                oldMC = (Utils.ParseDouble(CType(curAmp, IAmp).MicroCversion.Substring(1, 4)) >= 4.0)
            Catch exc As Exception

            End Try
            ' Each member's write runs here on the calling worker thread, one after another, and
            ' gets a new argument array {column, a(1), False, oldMC}; the member's result text is
            ' saved under its bracketed label for the summary.
            s.Add("[" + CType(curAmp, IAmp)(0) + "]:" + vbCrLf + curAmp.WriteData(sender, New System.ComponentModel.DoWorkEventArgs({column, a(1), False, oldMC})))
            ' A member counts as done when its returned text contains "success" in any letter
            ' case; any other text is reported as an error at 100 percent.
            If s(s.Count - 1).ToLower.Contains("success") Then
                worker.ReportProgress(100, "Done." + Environment.NewLine + "[" + CType(_Objects(i), IAmp)(0) + "]")
            Else
                worker.ReportProgress(100, "Error." + Environment.NewLine + "[" + CType(_Objects(i), IAmp)(0) + "]")
            End If
        Next
        Dim digest As String = "Summary:"
        ' s was filled from the last member to the first, so reading it backwards lists the
        ' summary in member order, member 0 first.
        For j As Integer = s.Count - 1 To 0 Step -1
            digest += vbCrLf + s(j)
        Next
        MsgBox(digest, MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
    End Sub
    Public Sub WritePreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        'We need to flip sort of array around to get column data into _Objects properly
        Dim a As Object() = CType(e.Argument, Object())
        ' Here the argument order differs from WriteData: element 0 is the preset number, element
        ' 1 the columns, and elements 2 and 3 are passed on.
        Dim columns As List(Of RHColumn) = CType(a(1), List(Of RHColumn))
        Dim preset As Byte = CByte(a(0))

        Dim sstr As String = ""
        Dim s As New List(Of String)
        Dim worker As System.ComponentModel.BackgroundWorker
        worker = CType(sender, System.ComponentModel.BackgroundWorker)

        If Not Object.Equals(worker, Nothing) Then
            For j As Integer = _Objects.Count - 1 To 0 Step -1
                worker.ReportProgress(0, "Waiting..." + Environment.NewLine + "[" + CType(_Objects(j), IAmp)(0) + "]")
            Next
        End If

        ' Same reversed column mapping as WriteData: member i is written with columns(Count - 1 -
        ' i).
        For i As Integer = _Objects.Count - 1 To 0 Step -1
            Dim column As New List(Of RHColumn)
            column.Add(columns(_Objects.Count - 1 - i))
            Dim curAmp As IIconyx = CType(_Objects(i), IIconyx)
            ' Each member gets a new argument array {preset, its single column, a(2), a(3)},
            ' rebuilt from the original elements.
            s.Add("[" + CType(curAmp, IAmp)(0) + "]:" + vbCrLf + curAmp.WritePreset(sender, New System.ComponentModel.DoWorkEventArgs({a(0), column, a(2), a(3)})))
            If s(s.Count - 1).ToLower.Contains("success") Then
                worker.ReportProgress(100, "Done." + Environment.NewLine + "[" + CType(_Objects(i), IAmp)(0) + "]")
            Else
                worker.ReportProgress(100, "Error." + Environment.NewLine + "[" + CType(_Objects(i), IAmp)(0) + "]")
            End If
        Next
        Dim digest As String = "Summary:"
        For j As Integer = s.Count - 1 To 0 Step -1
            digest += vbCrLf + s(j)
        Next
        ' Unlike WriteData and WriteDSPPreset, the summary also goes to e.Result, so the worker's
        ' RunWorkerCompleted handler can read it.
        e.Result = digest
        MsgBox(digest, MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
    End Sub
    Public Sub WriteDSPPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim sstr As String = ""
        Dim s As New List(Of String)
        Dim worker As System.ComponentModel.BackgroundWorker
        worker = CType(sender, System.ComponentModel.BackgroundWorker)

        If Not Object.Equals(worker, Nothing) Then
            For j As Integer = _Objects.Count - 1 To 0 Step -1
                worker.ReportProgress(0, "Waiting..." + Environment.NewLine + "[" + CType(_Objects(j), IAmp)(0) + "]")
            Next
        End If
        Dim curAmp As IIconyx
        ' Every member gets the same DoWorkEventArgs unchanged, so each member's WriteDSPPreset
        ' reads the same e.Argument.
        For i As Integer = _Objects.Count - 1 To 0 Step -1
            curAmp = CType(_Objects(i), IIconyx)
            s.Add("[" + CType(curAmp, IAmp)(0) + "]:" + vbCrLf + curAmp.WriteDSPPreset(sender, e))
            If s(s.Count - 1).ToLower.Contains("success") Then
                worker.ReportProgress(100, "Done." + Environment.NewLine + "[" + CType(_Objects(i), IAmp)(0) + "]")
            Else
                worker.ReportProgress(100, "Error." + Environment.NewLine + "[" + CType(_Objects(i), IAmp)(0) + "]")
            End If
        Next
        Dim digest As String = "Summary:"
        For j As Integer = s.Count - 1 To 0 Step -1
            digest += vbCrLf + s(j)
        Next
        MsgBox(digest, MsgBoxStyle.SystemModal + MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
    End Sub

    ''' <summary>
    ''' Collects each member's indexer value 0 in group order.
    ''' </summary>
    Private Function MACList() As List(Of String)
        Dim array As New List(Of String)
        For Each a As IAmp In _Objects
            array.Add(a(0))
        Next
        Return array
    End Function

    ''' <summary>
    ''' Marks the attribute as used through the base class and reports True whatever UseAttribute
    ''' did.
    ''' </summary>
    Public Overrides Function EnableAttributeInGroup(ByVal AttributeToEnable As String) As Boolean
        UseAttribute(AttributeToEnable)
        Return True
    End Function

    ''' <summary>
    ''' Same bytes 29 through 108 check as HardwareData, but as a Boolean: True only when all
    ''' members agree, and False for an empty group.
    ''' </summary>
    Public Function HWDataMatch() As Boolean
        If _Objects.Count > 0 Then
            Dim array As Byte()
            array = CType(_Objects(0), IIconyx).HardwareData(0)
            For i As Integer = 1 To _Objects.Count - 1
                Dim thisHwData As Byte()
                thisHwData = CType(_Objects(i), IIconyx).HardwareData(0)
                If Not System.Linq.Enumerable.SequenceEqual(System.Linq.Enumerable.ToList(array).GetRange(29, 80).ToArray, _
                                                            System.Linq.Enumerable.ToList(thisHwData).GetRange(29, 80).ToArray) Then
                    Return False
                End If
            Next
        Else
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Checks that, at each preset location in this array's bank, every member has both an FIR
    ''' metadata entry 1 and a DSP data entry 0, and that they match member 0. It returns False on
    ''' the first gap. Only when it succeeds does it refresh member 0's metadata and copy its lists
    ''' into the fields RefreshPresetsMetadata reads.
    ''' </summary>
    Public Function PresetDataMatch() As Boolean
        'This function examines the first amp in the array only.
        'This is only intended to be used as a quick consistency check.
        'All things returned are from the first amp in the array.
        _presetsMetadata.Clear()

        ' And evaluates both sides, so PresetMetaDataCollected is read even with no members; with
        ' no members it returns True, and the count test alone decides.
        If _Objects.Count > 0 And PresetMetaDataCollected() Then
            Dim ampOffset As Byte = 0
            ' An ICL-family array starts at location 30 with three or more members and at 10 with
            ' two; other types start at 0.
            If ICType.StartsWith("ICL") And _Objects.Count > 2 Then
                ampOffset = 30
            ElseIf ICType.StartsWith("ICL") And _Objects.Count > 1 Then
                ampOffset = 10
            End If
            ' When any member isn't Alive, the start moves up by 4 for ICL types and by 1 for
            ' others, so three ICL members not alive start at 34.
            If Not Alive Then 'robust
                If ICType.StartsWith("ICL") Then ampOffset += 4 Else ampOffset += 1
            End If

            ' Gives the last location in the start's bank of ten: a start of 30 or 34 ends at 39,
            ' and a start of 0 or 1 ends at 9.
            Dim lastPresetForOurAmpNumber As Byte = CByte(((Floor(CDbl(ampOffset) / 10) + 1) * 10) - 1)
            For i As Byte = ampOffset To lastPresetForOurAmpNumber

                Dim presetMetaData0 As Byte() = Nothing
                Dim presetDSPData0 As Byte() = Nothing
                ' Finds member 0's raw entry for this location; an entry with no DSP data leaves
                ' presetDSPData0 Nothing, which fails the check below.
                For Each a In CType(_Objects(0), IIconyx).PresetsRawMetadata
                    If a.MemoryLocation = i Then
                        If a.FIRMetaData.Count > 1 Then presetMetaData0 = a.FIRMetaData(1)
                        If a.DSPData.Count > 0 Then
                            presetDSPData0 = a.DSPData(0)
                        Else
                            Exit For
                        End If
                        Exit For
                    End If
                Next

                ' Member 0 must itself have both blobs at every location in the range, or the
                ' whole check fails.
                If presetMetaData0 IsNot Nothing And presetDSPData0 IsNot Nothing Then
                    For J As Integer = 1 To _Objects.Count - 1

                        Dim presetMetaDataJ As Byte() = Nothing
                        Dim presetDSPDataJ As Byte() = Nothing
                        For Each a In CType(_Objects(J), IIconyx).PresetsRawMetadata
                            If a.MemoryLocation = i Then
                                If a.FIRMetaData.Count > 1 Then presetMetaDataJ = a.FIRMetaData(1)
                                If a.DSPData.Count > 0 Then
                                    presetDSPDataJ = a.DSPData(0)
                                Else
                                    Exit For
                                End If
                                Exit For
                            End If
                        Next

                        If presetMetaDataJ Is Nothing Or presetDSPDataJ Is Nothing Then Return False
                        ' A member fails only when both its metadata and its DSP block differ from
                        ' member 0's, so a difference in just one of the two still passes.
                        If Not System.Linq.Enumerable.SequenceEqual(presetMetaData0, presetMetaDataJ) And _
                          (Not System.Linq.Enumerable.SequenceEqual(presetDSPData0, presetDSPDataJ)) Then Return False
                    Next
                Else
                    Return False
                End If
            Next
        Else
            Return False
        End If

        ' Member 0 is refreshed only after the check passes, and its lists become the array's own,
        ' so later reads reflect that one member.
        CType(_Objects(0), IIconyx).RefreshPresetsMetaData()
        _presetsRawMetadata = CType(_Objects(0), IIconyx).PresetsRawMetadata
        _presetsMetadata = CType(_Objects(0), IIconyx).PresetsMetadata

        Return True
    End Function

#Region "Preset Loading"
    ''' <summary>
    ''' All members must have finished collecting preset metadata; with no members this is True.
    ''' </summary>
    Public ReadOnly Property PresetMetaDataCollected() As Boolean
        Get
            For Each IconyxAmp As IIconyx In _Objects
                If IconyxAmp.PresetMetaDataCollected = False Then Return False
            Next
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Alive needs every member alive; PresetDataMatch uses a False result to shift its starting
    ''' location.
    ''' </summary>
    Public ReadOnly Property Alive() As Boolean
        Get
            For Each Amp As IAmp In _Objects
                If Amp.Alive = False Then Return False
            Next
            Return True
        End Get
    End Property

    'These two values should be the same across the array if things went alright.
    'When passed to an amp, it modifies that amp's lastpresetloaded and all the data below that comes back from the amp.
    Public Property LastPresetLoaded() As Byte
        Get
            ' 255 means no members, or members that disagree about the last loaded preset;
            ' otherwise the common value.
            If _Objects.Count > 0 Then
                Dim firstLPL As Byte = CType(_Objects(0), IIconyx).LastPresetLoaded
                For Each IconyxAmp As IIconyx In _Objects
                    If Not IconyxAmp.LastPresetLoaded = firstLPL Then Return 255
                Next
                Return firstLPL
            Else
                Return 255
            End If
        End Get
        Set(value As Byte)
            ' Writes the same preset number to every member; with no members nothing happens.
            If _Objects.Count > 0 Then
                For Each IconyxAmp As IIconyx In _Objects
                    IconyxAmp.LastPresetLoaded = value
                Next
            End If
        End Set
    End Property

    Public ReadOnly Property SevenSegDisplayDefaultOn As Boolean
        Get
            ' True only when every member has the display on by default, and also for an empty
            ' group.
            For Each IconyxAmp As IIconyx In _Objects
                If IconyxAmp.SevenSegDisplayDefaultOn = False Then Return False
            Next
            Return True
        End Get
    End Property
#End Region

    Public ReadOnly Property PresetsRawMetadata() As List(Of IIconyx.PresetData)
        Get
            ' Nothing but PresetDataMatch fills this list; before that it is empty.
            Return _presetsRawMetadata
        End Get
    End Property


#Region "BeamWare 1 crap"
    ''' <summary>
    ''' Reads scene settings from a block whose length must be a nonzero multiple of 128; any other
    ''' length returns without changes. Byte 0 is the audience area count. The float at offset 61
    ''' tells the two layouts apart. Bytes from 128 on, when present, hold pre-EQ data.
    ''' </summary>
    Public Sub ApplyBW1ExtraData(ByVal data As Byte())
        'This data should be 128 bytes.

        If Not data.Length Mod 128 = 0 Or data.Length = 0 Then Return

        ' One byte, so up to 255 areas; in the new layout each area takes 20 bytes from offset 1,
        ' so more than 6 areas run past the 128-byte block, and past 1 + 20 times the count past
        ' the data itself.
        Dim audienceAreaCount As Byte = data(0)
        Dim newBWExtra As Boolean = True
        Dim liftSpace1 As Single

        'Is it new or old?
        liftSpace1 = BitConverter.ToSingle(data, 61)
        ' If the float at 61 is beyond ±1000, or nonzero but smaller than 0.001 in size, it can't
        ' be a lift-space value, so the block is read as the old layout; an exact 0.0 passes both
        ' tests and counts as new.
        If liftSpace1 < -1000 Or liftSpace1 > 1000 Or liftSpace1 > 0 And liftSpace1 < 0.001 Or liftSpace1 < 0 And liftSpace1 > -0.001 Then
            newBWExtra = False
        End If

        If newBWExtra Then
            ' The count is written only when nonzero, so a zero byte leaves any existing audience
            ' areas in place.
            If audienceAreaCount > 0 Then
                RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", CInt(audienceAreaCount))
                For i As Byte = 0 To audienceAreaCount - 1
                    ' Area i starts at 1 + 20i: four floats for the two corner points, then an ear
                    ' height, so area 1's P1.X is at byte 21.
                    Dim p1X As Single = BitConverter.ToSingle(data, i * 20 + 1)
                    Dim p1Y As Single = BitConverter.ToSingle(data, i * 20 + 5)
                    Dim p2X As Single = BitConverter.ToSingle(data, i * 20 + 9)
                    Dim p2Y As Single = BitConverter.ToSingle(data, i * 20 + 13)
                    Dim earheight As Single = BitConverter.ToSingle(data, i * 20 + 17)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P1.X", p1X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P1.Y", p1Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P2.X", p2X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P2.Y", p2Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].EarHeight", earheight)
                    ' Every area is set to the same EarHeightPreset value, 2, whatever the block
                    ' held.
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].EarHeightPreset", 2)
                Next
            End If

            Dim currentPosition As Single, liftSpace1Pos As Single, cradleAngle As Single
            ' New layout puts position, lift-space position and cradle angle at 61, 65 and 69, so
            ' the float tested above is the position read again.
            currentPosition = BitConverter.ToSingle(data, 61)
            liftSpace1Pos = BitConverter.ToSingle(data, 65)
            cradleAngle = BitConverter.ToSingle(data, 69)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", currentPosition)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", liftSpace1Pos)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", cradleAngle)

            Dim commentBytes As New List(Of Byte)
            ' The bytes are UTF-8, as BeamWare II writes them. A 255 byte ends the comment early.
            For j As Integer = 73 To 123
                If data(j) = 255 Then Exit For
                commentBytes.Add(data(j))
            Next
            Dim comment As String = System.Text.Encoding.UTF8.GetString(commentBytes.ToArray())
            RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", comment)
        Else
            ' The old layout packs areas in 16 bytes with no ear height, so each area takes the
            ' global ear height from LineArrayApplication.
            If audienceAreaCount > 0 Then    'Old robust AudienceAreas
                RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", CInt(audienceAreaCount))
                For i As Byte = 0 To audienceAreaCount - 1
                    ' Area i starts at 1 + 16i, so area 2's P1.X is at byte 33; three areas end at
                    ' byte 48, just before the floats at 49.
                    Dim p1X As Single = BitConverter.ToSingle(data, i * 16 + 1)
                    Dim p1Y As Single = BitConverter.ToSingle(data, i * 16 + 5)
                    Dim p2X As Single = BitConverter.ToSingle(data, i * 16 + 9)
                    Dim p2Y As Single = BitConverter.ToSingle(data, i * 16 + 13)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P1.X", p1X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P1.Y", p1Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P2.X", p2X)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].P2.Y", p2Y)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].EarHeight", BeamWare1.LineArrayApplication.GlobalEarHeight)
                    RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & i.ToString & "].EarHeightPreset", 2)
                Next
            End If

            Dim currentPosition As Single, liftSpace1Pos As Single, cradleAngle As Single
            ' Old layout puts the three floats at 49, 53 and 57, and the comment follows at 61.
            currentPosition = BitConverter.ToSingle(data, 49)
            liftSpace1Pos = BitConverter.ToSingle(data, 53)
            cradleAngle = BitConverter.ToSingle(data, 57)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", currentPosition)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", liftSpace1Pos)
            RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", cradleAngle)

            Dim commentBytes As New List(Of Byte)
            ' The old comment runs from byte 61 up to byte 123 or the first 255, so at most 63
            ' bytes, the same limit EncodeBW1ExtraData enforces.
            For j As Integer = 61 To 123
                If data(j) = 255 Then Exit For
                commentBytes.Add(data(j))
            Next
            Dim comment As String = System.Text.Encoding.UTF8.GetString(commentBytes.ToArray())
            RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", comment)
        End If

        If data.Length > 128 Then
            'IF THERE IS PRE-EQ DATA:
            Dim numOfPreEQBands As Integer = data(128)
            ' A count byte of 255 means the block carries no pre-EQ, and the pre-EQ settings are
            ' left as they were.
            If numOfPreEQBands <> 255 Then
                ' The band values are floats at 129 + 4i, so 3 bands take bytes 129 to 140 and the
                ' flag byte follows at 141; with 0 bands the array is empty and the flag sits at
                ' 129.
                Dim PreEQ As Single() = New Single(numOfPreEQBands - 1) {}
                For i As Integer = 0 To numOfPreEQBands - 1
                    Dim theFreq As Single = BitConverter.ToSingle(data, CInt(129 + (4 * i)))
                    PreEQ(i) = theFreq
                Next
                Dim byteForDSPApplyToHF As Byte = data(CInt(129 + (4 * numOfPreEQBands)))
                Dim theAreas As New List(Of Integer)
                ' The flag byte picks the areas: an odd value gives area 0; an even value gives
                ' area 1, and also area 2 when it is a multiple of 4. So 3 gives {0}, 2 gives {1}
                ' and 4 gives {1, 2}.
                If byteForDSPApplyToHF Mod 2 <> 0 Then
                    theAreas.Add(0)
                End If
                If byteForDSPApplyToHF Mod 2 = 0 Then
                    theAreas.Add(1)
                End If
                If byteForDSPApplyToHF Mod 4 = 0 Then
                    theAreas.Add(2)
                End If

                RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ.Count", numOfPreEQBands)
                For i As Integer = 0 To numOfPreEQBands - 1
                    RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ[" & i.ToString & "]", PreEQ(i))
                Next

                RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas.Count", theAreas.Count)
                For i As Integer = 0 To theAreas.Count - 1
                    RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas[" & i.ToString & "]", theAreas.Item(i))
                Next

            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only the "ICLiveHybrid24" model is checked: it needs exactly three members, the first two
    ''' with an ICLive or ICL-F array type string and the third with ICL-LM. Every other ICType
    ''' returns True.
    ''' </summary>
    Public Function DIPOrderOK() As Boolean
        Select Case ICType
            Case "ICLiveHybrid24"
                If _Objects.Count <> 3 Then Return False
                Return ((CType(_Objects(0), IIconyx).RHArray.ArrayTypeStr.Contains("ICLive") Or _
                         CType(_Objects(0), IIconyx).RHArray.ArrayTypeStr.Contains("ICL-F")) And _
                        (CType(_Objects(1), IIconyx).RHArray.ArrayTypeStr.Contains("ICLive") Or _
                         CType(_Objects(1), IIconyx).RHArray.ArrayTypeStr.Contains("ICL-F")) And _
                        CType(_Objects(2), IIconyx).RHArray.ArrayTypeStr.Contains("ICL-LM"))
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Each member must report, in its stored data for this preset, a position equal to ObjectCount
    ''' - i, so with three members, members 0, 1 and 2 must report 3, 2 and 1. Preset numbers that
    ''' are multiples of 10 skip the check and return True.
    ''' </summary>
    Public Function PresetOrderOK(presetNum As Byte) As Boolean
        If Not presetNum Mod 10 = 0 Then 'Guard against first preset of every bank
            Dim columnData As RHColumnData
            For i As Integer = 0 To ObjectCount - 1
                ' Reads live data from each member for this preset, not the HardwareDataFromFile
                ' copy that BubbleSort uses.
                columnData = New RHColumnData(CType(_Objects(i), IIconyx).HardwareData(0, presetNum))
                If columnData.PosInArray <> ObjectCount - i Then
                    Return False
                End If
            Next
        End If

        Return True
    End Function

    Public Sub ChangeSevenSegmentDigit(digit As Byte)
        For j As Integer = 0 To _Objects.Count - 1
            CType(_Objects(j), IIconyx).ChangeSevenSegmentDigit(digit)
        Next
    End Sub

    ''' <summary>
    ''' Builds one display row per preset location found in _presetsRawMetadata, so PresetDataMatch
    ''' must have succeeded first or the list stays empty. Each row holds a label, the preset name,
    ''' a lobe summary or status text, and a Y/N flag for DSP data. The ten locations read depend on
    ''' the array size and type.
    ''' </summary>
    Public Sub RefreshPresetsMetadata()
        'This refreshes the _presetsMetadata which is a list of arrays of string.
        'This one is presented to the user and has all previews.
        _presetsMetadata.Clear()

        Dim ampOffset As Byte = 0
        ' Drivers above 8 means more than one member, since each member counts as eight drivers. A
        ' hybrid ICL array reads locations 40 to 49, a 16-driver one 10 to 19, and a 24-driver one
        ' 30 to 39; any other size stays at 0.
        If ICType.Contains("ICL") And Drivers > 8 Then
            If RHArray.ArrayTypeStr.Contains("Hybrid") Then
                ampOffset = 40
            Else
                Select Case Drivers
                    Case 16
                        ampOffset = 10
                    Case 24
                        ampOffset = 30
                End Select
            End If
        End If


        For i As Byte = ampOffset To ampOffset + 9
            Dim presetLocation As Integer = i
            If ampOffset <> 0 Then presetLocation = i Mod ampOffset

            Dim presetHWData0 As Byte() = Nothing
            Dim presetFPData0 As Byte() = Nothing
            Dim presetDSPData0 As Byte() = Nothing
            ' Entry 0 of the FIR metadata is the hardware blob and entry 1 is the FP blob with the
            ' name; here the DSP flag comes from DSPData entry 1, while PresetDataMatch compared
            ' entry 0.
            For Each a In _presetsRawMetadata
                If i = a.MemoryLocation Then
                    If a.FIRMetaData.Count > 0 Then presetHWData0 = a.FIRMetaData(0)
                    If a.FIRMetaData.Count > 1 Then presetFPData0 = a.FIRMetaData(1)
                    If a.DSPData.Count > 1 Then
                        presetDSPData0 = a.DSPData(1)
                    Else
                        Exit For
                    End If
                    Exit For
                End If
            Next
            ' Locations with no hardware blob produce no row, so the list can hold fewer than ten
            ' rows.
            If presetHWData0 IsNot Nothing Then
                Dim s As New List(Of String)
                ' The label shifts with the location: for ICL models, location 10 shows as "20"
                ' and 0 as "10", 45 shows as "5", and 30 to 39 show as-is; other models show the
                ' raw location.
                If (ICType.Contains("ICL") And i < 30) Then
                    s.Add((i + 10).ToString)
                ElseIf (ICType.Contains("ICL") And i >= 40) Then
                    s.Add((i Mod 10).ToString)
                Else
                    s.Add(i.ToString)
                End If

                ' A blob made entirely of 255 bytes or entirely of 0 bytes counts as no data, as
                ' does a missing FIR metadata entry 1.
                If Not System.Linq.Enumerable.All(presetHWData0, Function(curByte) curByte = 255) AndAlso _
                    Not System.Linq.Enumerable.All(presetHWData0, Function(curByte) curByte = 0) AndAlso _
                    presetFPData0 IsNot Nothing AndAlso _
                    Not System.Linq.Enumerable.All(presetFPData0, Function(curByte) curByte = 255) AndAlso _
                    Not System.Linq.Enumerable.All(presetFPData0, Function(curByte) curByte = 0) Then

                    Dim prevName As String = ""
                    ' Takes bytes 61 up to 123, or up to the first 255, and turns each byte into
                    ' one character, so a byte above 127 becomes its own single character.
                    For j As Integer = 61 To 123
                        If presetFPData0(j) = 255 Then Exit For
                        prevName = prevName + ChrW(presetFPData0(j)).ToString
                    Next
                    s.Add(prevName)
                    Dim p As New RHColumnData(presetHWData0)
                    If p IsNot Nothing Then
                        If p.lobes IsNot Nothing Then
                            If p.lobes.Count <> 0 Then
                                Dim lobestr As String = ""
                                For Each lobe4p In p.lobes
                                    If lobestr <> "" Then lobestr += ", "
                                    ' Beam centers are shown 1-based. For Square array types they
                                    ' become an HF number: an even center + 1 is halved unless
                                    ' Inventory.Engineering is set, so center 3 shows as HF2.
                                    ' Otherwise center + 2 is halved, which gives HF2 for center
                                    ' 2, or HF2.5 for center 3 in engineering mode.
                                    Dim beamCenter As String = (lobe4p.BeamCenter + 1).ToString
                                    If Me.RHArray.ArrayTypeStr.Contains("Square") Then
                                        If (lobe4p.BeamCenter + 1) Mod 2 = 0 And Not Inventory.Engineering Then
                                            beamCenter = "HF" & (lobe4p.BeamCenter + 1) / 2
                                        Else
                                            beamCenter = "HF" & (lobe4p.BeamCenter + 2) / 2
                                        End If
                                    End If
                                    ' One entry per lobe, joined by ", ", as "(C: center, S:
                                    ' degrees°, O: lobe size°, level dB)".
                                    lobestr += "(C: " + beamCenter + ", S: " + CStr(lobe4p.Degrees) + "°, O: " + CStr(lobe4p.LobeSize) + "°, " + CStr(lobe4p.RelativeLevel) + "dB)"
                                Next
                                s.Add(lobestr)
                            Else
                                ' A blob that decodes to an empty lobe list means a preset with no
                                ' steering; a Nothing lobe list leaves the field blank instead.
                                s.Add("No Steering.")
                            End If
                        Else
                            s.Add("")
                        End If
                    End If
                Else
                    ' No usable hardware or FP data still produces a row, with an empty name and
                    ' "No Data." in the lobe column.
                    s.Add("")
                    s.Add("No Data.")
                End If

                If presetDSPData0 IsNot Nothing Then
                    ' A DSP blob filled entirely with 255 or entirely with 0 counts as absent, the
                    ' same rule CopyPreset uses.
                    If System.Linq.Enumerable.All(presetDSPData0, Function(curByte) curByte = 255) Or _
                        System.Linq.Enumerable.All(presetDSPData0, Function(curByte) curByte = 0) Then
                        s.Add("N")
                    Else
                        s.Add("Y")
                    End If
                Else
                    s.Add("N")
                End If

                _presetsMetadata.Add(s.ToArray)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each member's load is queued on the thread pool, so this returns before any load finishes;
    ''' check PresetLoaded to see when all members are done.
    ''' </summary>
    Public Sub LoadPreset(ByVal preset As Byte)
        For Each IconyxAmp As IIconyx In _Objects
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(Sub(X As Object) IconyxAmp.LoadPreset(CByte(X)), preset)
        Next
    End Sub

    Public Property PresetLoaded As Boolean
        Get
            If _Objects.Count > 0 Then
                ' The cast to CIconyx means every member must be that class, not just any IIconyx;
                ' an empty group reads as loaded.
                For Each IconyxAmp As CIconyx In _Objects
                    If Not IconyxAmp.PresetLoaded Then Return False
                Next
            End If
            Return True
        End Get
        Set(value As Boolean)
            For Each IconyxAmp As CIconyx In _Objects
                IconyxAmp.PresetLoaded = value
            Next
        End Set
    End Property

    Public Sub EnableADC()
        For Each Amp As IAmp In _Objects
            ' Drivers / 8 - 1 gives the last board index, so an 8-driver member gets board 0 and a
            ' 16-driver member gets boards 0 and 1.
            For j As Byte = 0 To (CType(Amp, IIconyx).Drivers / 8 - 1)
                Amp.CommController.IconyxComm.EnableADC(Amp(0), j)
            Next
        Next
    End Sub

    Public Sub DisableADC()
        For Each Amp As IAmp In _Objects
            ' Same per-board loop as EnableADC.
            For j As Byte = 0 To (CType(Amp, IIconyx).Drivers / 8 - 1)
                Amp.CommController.IconyxComm.DisableADC(Amp(0), j)
            Next
        Next
    End Sub

    Public Sub EraseDSPSector(ByVal preset As Byte)
        For Each Amp As IAmp In _Objects
            ' Erases the preset's DSP sector on every board of every member, which CopyPreset does
            ' before writing the new blocks.
            For j As Byte = 0 To (CType(Amp, IIconyx).Drivers / 8 - 1)
                Amp.CommController.IconyxComm.EraseDSPSector(Amp(0), j, preset)
            Next
        Next
    End Sub

    Public Sub EraseFIRSector(ByVal preset As Byte, ByVal adcToggle As Boolean)
        For Each Amp As IAmp In _Objects
            ' Same per-board loop, passing adcToggle through to the comm layer unchanged.
            For j As Byte = 0 To (CType(Amp, IIconyx).Drivers / 8 - 1)
                Amp.CommController.IconyxComm.EraseFIRSector(Amp(0), j, preset, adcToggle)
            Next
        Next
    End Sub

    Public Sub RefreshPresetsRawMetaData()
        For Each IconyxAmp As IIconyx In _Objects
            ' CBool(Nothing) is False, so every member is asked to refresh with False, each on its
            ' own thread-pool item that this method doesn't wait for.
            System.Threading.ThreadPool.UnsafeQueueUserWorkItem(Sub(X As Object) IconyxAmp.RefreshPresetsRawMetaData(CBool(X)), Nothing)
        Next
    End Sub

    Public ReadOnly Property DSPVersion() As String
        Get
            If _Objects.Count > 0 Then
                Dim ver As String = CType(_Objects(0), IAmp).DSPversion
                For i As Integer = 1 To _Objects.Count - 1
                    ' "v0" means no members or members on different DSP versions; ExportPresets
                    ' writes it as "0".
                    If Not Object.Equals(ver, CType(_Objects(i), IAmp).DSPversion) Then Return "v0"
                Next
                Return ver
            End If
            Return "v0"
        End Get
    End Property

    Public ReadOnly Property SampleRate() As UInteger
        Get
            If _Objects.Count > 0 Then
                Dim SR As Integer = CType(_Objects(0), IAmp).SampleRate
                For i As Integer = 1 To _Objects.Count - 1
                    ' 0 means no members or mixed sample rates; CopyPreset's delay conversion
                    ' multiplies by this value.
                    If SR <> CType(_Objects(i), IAmp).SampleRate Then Return 0
                Next
                Return SR
            End If
            Return 0
        End Get
    End Property

    Public ReadOnly Property Latency() As IAmp.LatencyType
        Get
            If _Objects.Count > 0 Then
                Dim latencyValue As IAmp.LatencyType = CType(_Objects(0), IAmp).Latency
                For i As Integer = 1 To _Objects.Count - 1
                    ' -1 cast to LatencyType is the mismatch result, whether or not the enum names
                    ' that value.
                    If latencyValue <> CType(_Objects(i), IAmp).Latency Then Return CType(-1, IAmp.LatencyType)
                Next
                Return latencyValue
            End If
            'Shouldn't get here
            Return IAmp.LatencyType.OneAndOneThird
        End Get
    End Property

    Default Public Property RxBundle(ByVal rxNum As Integer) As Integer
        Get
            ' Only receiver numbers 1 and 2 are valid; any other number reads 0 and writes
            ' nothing.
            If rxNum > 0 And rxNum < 3 Then
                If _Objects.Count > 0 Then
                    Dim rxBundleNumber As Integer = CType(_Objects(0), IAmp).RxBundles(rxNum)
                    For i As Integer = 1 To _Objects.Count - 1
                        If rxBundleNumber <> CType(_Objects(i), IAmp).RxBundles(rxNum) Then Return 0
                    Next
                    Return rxBundleNumber
                End If
            End If
            Return 0
        End Get
        Set(value As Integer)
            If rxNum > 0 And rxNum < 3 Then
                If _Objects.Count > 0 Then
                    For i As Integer = 0 To _Objects.Count - 1
                        CType(_Objects(i), IAmp).RxBundles(rxNum) = value
                        ' Each member's value is written to the device right away with
                        ' WriteAllValues, one member after another.
                        CType(_Objects(i), IAmp).RxBundles.WriteAllValues()
                    Next
                End If
            End If
        End Set
    End Property

    Public Property CNIOConnection(ByVal IONum As Integer) As Integer()
        Get
            If IONum > 0 And IONum < 3 Then
                If _Objects.Count > 0 Then
                    ' Returns {Transceiver, Channel} from the first IO assignment, shared by all
                    ' members; Nothing when the number is out of range, a member has no
                    ' assignment, or any member's first assignment differs.
                    If CType(_Objects(0), IAmp).RxBundles.IOAssignments(IONum).Count > 0 Then
                        Dim connectionNumbers(1) As Integer
                        connectionNumbers(0) = CType(_Objects(0), IAmp).RxBundles.IOAssignments(IONum)(0).Transceiver
                        connectionNumbers(1) = CType(_Objects(0), IAmp).RxBundles.IOAssignments(IONum)(0).Channel
                        For i As Integer = 1 To _Objects.Count - 1
                            If CType(_Objects(i), IAmp).RxBundles.IOAssignments(IONum).Count = 0 Then Return Nothing
                            If connectionNumbers(0) <> CType(_Objects(i), IAmp).RxBundles.IOAssignments(IONum)(0).Transceiver Or _
                               connectionNumbers(1) <> CType(_Objects(i), IAmp).RxBundles.IOAssignments(IONum)(0).Channel Then Return Nothing
                        Next
                        Return connectionNumbers
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(value As Integer())
            ' Needs IONum 1 or 2 and a value array with at least two elements; element 0 is the
            ' transceiver and element 1 the channel.
            If IONum > 0 And IONum < 3 And value IsNot Nothing Then
                If _Objects.Count > 0 And value.Count > 1 Then
                    For i As Integer = 0 To _Objects.Count - 1
                        CType(_Objects(i), IAmp).RxBundles.SetIOAssignment(IONum, value(0), value(1))
                    Next
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies DSP blocks read from this array into the array passed as e.Argument(1), preset by
    ''' preset, reading each block back to check it. e.Argument(0) is the preset number; above 10 it
    ''' is copied to both that number and the number + 10, so 12 gives presets 12 and 22, and 10
    ''' gives only 10. Nothing happens if HasVirtual returns True or the group is empty.
    ''' </summary>
    Public Sub CopyPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        If Not HasVirtual() Then
            If _Objects.Count > 0 Then

                ' Steering is turned on for this array during the copy and turned off again at the
                ' end.
                Steering = True

                Dim hwStat As Byte() = Nothing
                Dim refFIR As Byte() = Nothing
                Dim refDSP As Byte() = Nothing
                Dim refPresetNum As Byte = Nothing
                Dim samePresets As Queue(Of Byte()) = Nothing
                Dim SSDOn As Byte() = Nothing

                Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

                hwStat = Nothing
                refFIR = Nothing
                refDSP = Nothing
                samePresets = New Queue(Of Byte())
                SSDOn = Nothing

                refPresetNum = CByte(e.Argument(0))
                Dim presetsNumList As New List(Of Byte)
                presetsNumList.Add(refPresetNum)
                If refPresetNum > 10 Then
                    presetsNumList.Add(refPresetNum + 10)
                End If

                Dim refAmp As CICArray = CType(e.Argument(1), CICArray)
                Dim badWriteCount As Integer = 0
                Dim errString As String = ""

                For Each presetNum As Byte In presetsNumList
                    Dim writeOK As Boolean = True
                    ' A mismatch between this array's members makes PresetDSPData return 256 zero
                    ' bytes, which lands in the all-zero branch and is reported as an empty
                    ' preset.
                    Dim refDSPData As Byte() = PresetDSPData(refPresetNum, 0)
                    If refDSPData Is Nothing Then
                        If Not ICType.StartsWith("ICL") Then
                            If worker IsNot Nothing Then worker.ReportProgress(100, "No DSP data in Preset " + refPresetNum.ToString)
                        Else
                            ' ICL models show the preset number plus 10 in their progress
                            ' messages, to match how RefreshPresetsMetadata labels them.
                            If worker IsNot Nothing Then worker.ReportProgress(100, "No DSP data in Preset " + (refPresetNum + 10).ToString)
                        End If
                        Wait(2000)
                    ElseIf System.Linq.Enumerable.All(refDSPData, Function(curByte) curByte = 255) Or _
                            System.Linq.Enumerable.All(refDSPData, Function(curByte) curByte = 0) Then
                        If Not ICType.StartsWith("ICL") Then
                            If worker IsNot Nothing Then worker.ReportProgress(100, "No DSP data in Preset " + refPresetNum.ToString)
                        Else
                            If worker IsNot Nothing Then worker.ReportProgress(100, "No DSP data in Preset " + (refPresetNum + 10).ToString)
                        End If
                        Wait(2000)
                    Else
                        If Not ICType.StartsWith("ICL") Then
                            If worker IsNot Nothing Then worker.ReportProgress(0, "Copying DSP data in Preset " + refPresetNum.ToString)
                        Else
                            If worker IsNot Nothing Then worker.ReportProgress(0, "Copying DSP data in Preset " + (refPresetNum + 10).ToString)
                        End If

                        'Disable ADC, Preset Enable, _halted & send volume & delay?
                        Dim status As Byte() = Nothing
                        Dim gain As Double = 0.0
                        Dim gainInv As Boolean = False
                        ' The target's status bytes give the values to restore afterwards: bit 7
                        ' of byte 17 is the inversion flag, byte 3 becomes 0.5 × (value - 200), so
                        ' 220 gives 10.0, and bytes 8-9 and 10-11 are big-endian 16-bit delays.
                        status = CType(refAmp.FetchHardwareStatus(0), Byte())
                        gainInv = CBool((status(17) And &H80) >> 7)
                        gain = CDbl(0.5 * (status(3) - 200))
                        Dim dRight As UInt16 = 0
                        dRight += status(8) : dRight = dRight << 8
                        dRight += status(9)
                        Dim dLeft As UInt16 = 0
                        dLeft += status(10) : dLeft = dLeft << 8
                        dLeft += status(11)
                        ' This array's delay values are scaled by SampleRate / 1000, so a value of
                        ' 2 at 48000 gives 96.
                        Dim x As UInt16 = CType(DelayChipLeftVal * (SampleRate / 1000.0), UInt16)
                        Dim y As UInt16 = CType(DelayChipRightVal * (SampleRate / 1000.0), UInt16)
                        refAmp.SendVolume(CInt(Gain), _GainInv)
                        refAmp.SendDelay(x, y)
                        ' The sector must be erased before the five blocks are written, as
                        ' EraseDSPSector and WriteDSPDataBlock go to every board of every target
                        ' member.
                        refAmp.EraseDSPSector(presetNum)
                        For j As Integer = 0 To 4
                            Dim k As Byte = Convert.ToByte(j)
                            Dim refWrittenData As Byte() = Nothing
                            Dim refReadData As Byte() = Nothing
                            ' Each of the five blocks, at addresses 0 to 4, is read from this
                            ' array, written to the target and read back; any mismatch marks the
                            ' preset as failed, and progress goes up by 20 percent per block.
                            refWrittenData = PresetDSPData(presetNum, k)
                            refAmp.WriteDSPDataBlock(presetNum, k, refWrittenData)
                            refReadData = refAmp.PresetDSPData(presetNum, k)
                            If Not System.Linq.Enumerable.SequenceEqual(refWrittenData, refReadData) Then writeOK = False
                            If Not worker Is Nothing Then
                                worker.ReportProgress((k + 1) * 20)
                            End If
                        Next

                        'Set volume, delay, enable ADC, _halted back to what it was
                        refAmp.SendVolume(CInt(gain), gainInv)
                        refAmp.SendDelay(dLeft, dRight)
                        Wait(250)
                    End If

                    ' Counts consecutive failed presets, and a success resets the count. A failed
                    ' preset stops the loop with the error (the list holds at most two presets).
                    If Not writeOK Then
                        ' A preset with no DSP data keeps writeOK True, so it counts as a success
                        ' and doesn't stop the loop.
                        badWriteCount += 1
                    Else
                        badWriteCount = 0
                    End If

                    If badWriteCount > 0 Then
                        errString = "Error writing to array."
                        Exit For
                    End If
                Next

                If errString.Equals("") Then
                    'Successful!
                Else
                    ' Only a failure is reported to the user; a successful copy shows nothing.
                    MsgBox(errString, MsgBoxStyle.MsgBoxSetForeground, "DALROTO")
                End If

                Steering = False

            End If
        End If
    End Sub

    Private Sub SendVolume(ByVal gainVal As Integer, ByVal inverted As Boolean)
        For Each Amp As IAmp In _Objects
            ' Members whose indexer value 0 is empty are skipped; the others get the command on
            ' each board.
            If Not Amp(0) = "" Then
                For j As Byte = 0 To (CType(Amp, IIconyx).Drivers / 8 - 1)
                    Amp.CommController.IconyxComm.SendVolume(Amp(0), j, gainVal, inverted)
                Next
            End If
        Next
    End Sub

    Private Sub SendDelay(ByVal delayLeft As UInt16, ByVal delayRight As UInt16)
        For Each Amp As IAmp In _Objects
            ' Same skip rule as SendVolume; both delays go to every board of each remaining
            ' member.
            If Not Amp(0) = "" Then
                For j As Byte = 0 To (CType(Amp, IIconyx).Drivers / 8 - 1)
                    Amp.CommController.IconyxComm.SendDelay(Amp(0), j, delayLeft, delayRight)
                Next
            End If
        Next
    End Sub

    Protected Sub WriteDSPDataBlock(ByVal curPreset As Byte, ByVal dspAdd As Byte, ByVal data As Byte())
        ' Unlike SendVolume and SendDelay, there is no empty-value check here: every board of
        ' every member gets the same block.
        For Each Amp As IAmp In _Objects
            'Hook up and hope for the best!
            Dim tmpAmp As IIconyx = CType(Amp, IIconyx)
            For j As Byte = 0 To (tmpAmp.Drivers / 8 - 1)
                Amp.CommController.IconyxComm.WriteDSPDataBlock(Amp(0), j, curPreset, dspAdd, data)
            Next
        Next
    End Sub

    'Returns a hw-array compatible with BeamWare1
    Public Function EncodeBW1ExtraData() As Byte()
        ' Always writes the old layout. Byte 0 holds the count and 16-byte areas follow from
        ' offset 1. Bytes are padded with 255 up to 49, the three floats go at 49, 53 and 57,
        ' and the UTF-8 comment starts at 61. Padding fills the rest
        ' up to 128.
        Dim values As New List(Of Byte)

        'Audience Areas
        Dim numOfAudienceAreas As Byte = CByte(RHArray.BeamWare1Properties.getValue("Szene.AudienceAreas.Count", 1))
        ' The count defaults to 1 when the property is missing, so at least one area is written,
        ' with zero coordinates if none are stored.
        values.Add(numOfAudienceAreas)
        ' Each area takes 16 bytes from offset 1, so two areas end at byte 32 and 255 padding
        ' fills bytes 33 to 48.
        For i As Byte = 0 To numOfAudienceAreas - 1
            Dim P1X As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & i.ToString & "].P1.X", 0)
            Dim P1Y As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & i.ToString & "].P1.Y", 0)
            Dim P2X As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & i.ToString & "].P2.X", 0)
            Dim P2Y As Single = RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & i.ToString & "].P2.Y", 0)
            values.AddRange(BitConverter.GetBytes(P1X))
            values.AddRange(BitConverter.GetBytes(P1Y))
            values.AddRange(BitConverter.GetBytes(P2X))
            values.AddRange(BitConverter.GetBytes(P2Y))
        Next

        While values.Count < 49
            values.Add(255)
        End While

        Dim currentPosition As Single
        Dim liftSpace1Pos As Single
        Dim cradleAngle As Single
        ' Missing position values default to 1.23 and the angle to 0.0.
        currentPosition = CType(RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Y", 1.23), Single)
        liftSpace1Pos = CType(RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Z", 1.23), Single)
        cradleAngle = CType(RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].CradleAngle", 0.0), Single)
        values.AddRange(BitConverter.GetBytes(currentPosition))
        values.AddRange(BitConverter.GetBytes(liftSpace1Pos))
        values.AddRange(BitConverter.GetBytes(cradleAngle))

        While values.Count < 61
            values.Add(255)
        End While

        Dim comment As String = RHArray.BeamWare1Properties.getValue("Szene.ProjectComment", "")
        ' The comment is capped at 63 characters, and then at 63 UTF-8 bytes, so that it ends by
        ' byte 123.
        If comment.Length > 63 Then
            comment = comment.Substring(0, 63)
        End If

        Dim enc = New System.Text.UTF8Encoding()
        ' Characters are removed from the end until the UTF-8 form fits in 63 bytes, so 63
        ' two-byte characters shrink to 31, or 62 bytes.
        While enc.GetByteCount(comment) > 63
            comment = comment.Substring(0, comment.Length - 1)
        End While
        values.AddRange(enc.GetBytes(comment))

        ' The 255 padding after the comment also acts as the end marker that ApplyBW1ExtraData
        ' stops at.
        While values.Count < 128
            values.Add(255)
        End While

        Return values.ToArray()
    End Function

    Private Function FetchHardwareStatus(ByVal device As UInt32) As Object
        ' Returns the comm layer's status for a valid index whose member has a non-empty indexer
        ' value 0; in every other case the result is a boxed zero Byte, not a Byte array.
        If device >= 0 And device < _Objects.Count Then
            If CType(_Objects(CInt(device)), IAmp)(0) <> "" Then
                Return CType(_Objects(CInt(device)), IAmp).CommController.IconyxComm.FetchHardwareStatus(CType(_Objects(CInt(device)), IAmp)(0), 0)
            End If
        End If
        Dim noStatus As Byte = Nothing
        Return noStatus
    End Function

#Region "Legacy Array Defaults"
    Public Property DelayChipLeftVal As UInt16
        Get
            Dim left As UInt16 = 0
            If _Objects.Count > 0 Then
                left = CType(_Objects(0), IAmp).DelayChipLeftVal
                ' Starts from member 0 itself, which always matches; any later difference gives 0,
                ' so 0 means either mismatch or a real zero.
                For i As Integer = 0 To _Objects.Count - 1
                    If left <> CType(_Objects(i), IAmp).DelayChipLeftVal Then
                        Return 0
                    End If
                Next
            End If
            Return left
        End Get
        Set(value As UInt16)
            For Each IconyxAmp As IAmp In _Objects
                IconyxAmp.DelayChipLeftVal = value
            Next
        End Set
    End Property

    Public Property DelayChipRightVal As UInt16
        Get
            Dim right As UInt16 = 0
            If _Objects.Count > 0 Then
                right = CType(_Objects(0), IAmp).DelayChipRightVal
                ' Same rule as DelayChipLeftVal: 0 stands for both mismatch and zero.
                For i As Integer = 0 To _Objects.Count - 1
                    If right <> CType(_Objects(i), IAmp).DelayChipRightVal Then
                        Return 0
                    End If
                Next
            End If
            Return right
        End Get
        Set(value As UInt16)
            For Each IconyxAmp As IAmp In _Objects
                IconyxAmp.DelayChipRightVal = value
            Next
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Writes a "presets" document with model, driver count and DSP version attributes, then one
    ''' "preset" element per entry holding its location, hwdataN elements for each FIR metadata blob
    ''' and dspdataN elements for each DSP blob, all BinHex encoded. Steering stays on while
    ''' writing.
    ''' </summary>
    Public Sub ExportPresets(ByRef outfile As System.Xml.XmlWriter, presets As IIconyx.PresetData())
        Dim c As Integer
        Dim d As Integer

        Steering = True

        outfile.WriteStartDocument()
        outfile.WriteStartElement("presets")
        outfile.WriteAttributeString("model", ICType)
        outfile.WriteAttributeString("drivers", Drivers.ToString)
        ' Characters 1 to 4 of DSPVersion: "v1.23" gives "1.23", and the "v0" mismatch value
        ' gives "0".
        outfile.WriteAttributeString("dsp", Mid(DSPVersion, 2, 4))
        For Each preset As IIconyx.PresetData In presets
            outfile.WriteStartElement("preset")
            outfile.WriteElementString("location", preset.MemoryLocation.ToString)
            'WRITE THE FIR DATA AND HWDATA
            For c = 0 To preset.FIRMetaData.Count - 1 'assumes hwdata always there
                ' Element names count from 1, so FIRMetaData(0) becomes hwdata1 and FIRMetaData(1)
                ' becomes hwdata2.
                outfile.WriteStartElement("hwdata" + (c + 1).ToString)
                'writes the hex encoding of the file to the stream
                outfile.WriteBinHex(preset.FIRMetaData(c), 0, preset.FIRMetaData(c).Length)
                outfile.WriteEndElement()
            Next

            'WRITE THE PRESET DSP DATA
            For d = 0 To preset.DSPData.Count - 1
                ' DSP blobs are numbered the same way, so DSPData(0) becomes dspdata1.
                outfile.WriteStartElement("dspdata" + (d + 1).ToString)
                'writes the hex encoding of the file to the stream
                outfile.WriteBinHex(preset.DSPData(d), 0, preset.DSPData(d).Length)
                outfile.WriteEndElement()
            Next

            outfile.WriteEndElement()
        Next
        outfile.WriteEndElement()
        outfile.WriteEndDocument()

        Steering = False

    End Sub

    Public Sub ReadModel()
        'robust
        For Each IconyxAmp As IAmp In _Objects
            ' Each member rereads its own model; ICType is not updated from the result here.
            IconyxAmp.ReadModel()
        Next
    End Sub

    Public Sub EraseSavedData(ByVal column As Byte)
        For Each IconyxAmp As IIconyx In _Objects
            ' Erases the same column on every member.
            IconyxAmp.EraseSavedData(column)
        Next
    End Sub

    Public Sub StartLEDs()
        For i As Integer = 0 To ObjectCount - 1
            ' Goes through Item by index, so every member must also be an IAmp.
            CType(Item(i), IAmp).StartLEDs()
        Next
    End Sub

    Public Sub StopLEDs()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StopLEDs()
        Next
    End Sub

    Public Sub StartLimiters()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StartLimiters()
        Next
    End Sub

    Public Sub StopLimiters()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StopLimiters()
        Next
    End Sub

    Public Sub StartMeters()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StartMeters()
        Next
    End Sub

    Public Sub StopMeters()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StopMeters()
        Next
    End Sub

    Public Sub StartCompressor()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StartCompressor()
        Next
    End Sub

    Public Sub StopCompressor()
        For i As Integer = 0 To ObjectCount - 1
            CType(Item(i), IAmp).StopCompressor()
        Next
    End Sub

    Public Property MaxBlown() As Integer
        Get
            If _Objects.Count > 0 Then
                ' Needs every member to be a CIconyx; 0 is returned for an empty group or when
                ' members differ.
                Dim globalMB As Integer = CType(_Objects.Item(0), CIconyx).MaxBlown
                For Each a As CIconyx In _Objects
                    If Not globalMB = a.MaxBlown Then Return 0
                Next
                Return globalMB
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            For Each a As CIconyx In _Objects
                a.MaxBlown = value
            Next
        End Set
    End Property

    Public Sub SortArray()
        BubbleSort()
    End Sub

    ''' <summary>
    ''' Puts members in descending PosInArray order, read from each member's HardwareDataFromFile. A
    ''' member whose next neighbor has a higher position is removed and put back one slot later.
    ''' With positions [1, 3, 2], the first pass gives [3, 1, 2] and then [3, 2, 1]. The method
    ''' calls itself again until ArrayInOrder holds.
    ''' </summary>
    Private Sub BubbleSort()
        For i As Integer = 0 To ObjectCount - 2
            If Not ArrayPositionInOrder(i) Then
                Dim misplaced As IAdjustable = _Objects(i)
                ' Removing and reinserting runs CheckType each time, so sorting clears the
                ' RHArray's lobes and BeamWare1Properties too.
                DelFromGroup(misplaced)
                Insert(i + 1, misplaced)
            End If
        Next

        If Not ArrayInOrder() Then BubbleSort()
    End Sub

    ''' <summary>
    ''' True when every neighboring pair passes ArrayPositionInOrder; zero or one member is always
    ''' in order.
    ''' </summary>
    Private Function ArrayInOrder() As Boolean
        For i As Integer = 0 To ObjectCount - 2
            If Not ArrayPositionInOrder(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Function ArrayPositionInOrder(ByVal position As Integer) As Boolean
        ' An index with no next member counts as in order, and equal positions also pass, so ties
        ' never trigger a move.
        If position >= 0 And position <= ObjectCount - 2 Then
            Dim thisColumn As New RHColumnData(CType(_Objects(position), IIconyx).HardwareDataFromFile)
            Dim nextColumn As New RHColumnData(CType(_Objects(position + 1), IIconyx).HardwareDataFromFile)
            Return (nextColumn.PosInArray <= thisColumn.PosInArray)
        Else : Return True
        End If
    End Function
End Class
