Imports System.Collections.Generic
Imports BwBase
Imports BeamWare2.Objects
Imports BeamWare2.Communication

Public Class CICArray
	Inherits CGroup

	Public Sub New()
		MyBase.New()

		For Each key As Object In New ArrayList(_InUseTable.Keys)
			_EnabledTable(key) = True
			_InUseTable(key) = True
		Next
	End Sub

	Public Sub New(ByVal newName As String)
		MyBase.New(newName)

		' Keys are copied to an array first, so the loop does not enumerate the key collection it
		' writes through.
		Dim arrayItems(Me._InUseTable.Keys.Count - 1) As String
		Me._InUseTable.Keys.CopyTo(arrayItems, 0)
		For Each curItem In arrayItems
			Me._InUseTable.Item(curItem) = True
		Next
	End Sub

	''' <summary>
	''' The model of IC Amp contained in the array.
	''' </summary>
	Public Property ICType() As String
		Get
			Return Me._icType
		End Get
		Set(ByVal value As String)
			' Values not listed here leave the current type unchanged.
			Select Case value
				Case "IconyxR", "ICR", "Iconyx16/8R", "IC16/8R"
					'--ICR is incompatible in the same array as an IC8/16.
					Me._icType = value
				Case "ICLiveR", "ICL-FR"
					'--ICLives may be trusted in an array.
					Me._icType = value
				Case "ICSquaredR"
					Me._icType = value
				Case "Unknown"
					Me._icType = value
			End Select
		End Set
	End Property
	'--The model of IC Amp contained in the array.
	Private _icType As String = "Unknown"

	''' <summary>
	''' Object containing the RHAv2-compatible information contained in 
	''' the array.
	''' </summary>
	Public ReadOnly Property RHArray() As RHArray
		Get
			Return Me._Array
		End Get
	End Property
	Private _Array As New RHArray(New RHProject)

	''' <summary>
	''' Steering lobes can be turned on/off for devices in the array.
	''' </summary>
	Public Property Steering() As Boolean
		Get
			' True when any one device has steering on. False for an empty array.
			For Each curAmp As IIconyx In Me._Objects
				If curAmp.Steering Then
					Steering = True
					Exit Property
				End If
			Next
			Steering = False
		End Get
		Set(ByVal value As Boolean)
			For Each curAmp As IIconyx In Me._Objects
				curAmp.Steering = value
			Next
		End Set
	End Property

	''' <summary>
	''' Keeps track of any hardware information read from the RHAv2 save; 
	''' otherwise empty.
	''' </summary>
	Public Property HardwareDataFromFile() As Byte()
		Get
			Return Me._hwDataFromFile
		End Get
		Set(ByVal value As Byte())
			Me._hwDataFromFile = value
		End Set
	End Property
	''' <summary>
	''' 128 zero bytes until set. The extra block is also 128 bytes and the front-panel block 256.
	''' </summary>
	Private _hwDataFromFile(127) As Byte

	''' <summary>
	''' Keeps track of any hardware extra information read from the RHAv2 save; 
	''' otherwise empty.
	''' </summary>
	Public Property HardwareExtraDataFromFile() As Byte()
		Get
			Return Me._hwExtraFromFile
		End Get
		Set(ByVal value As Byte())
			Me._hwExtraFromFile = value
		End Set
	End Property
	Private _hwExtraFromFile(127) As Byte

	''' <summary>
	''' Keeps track of any hardware front panel information read from the RHAv2 save; 
	''' otherwise empty.
	''' </summary>
	Public Property HardwareFPDataFromFile() As Byte()
		Get
			Return Me._hwFPFromFile
		End Get
		Set(ByVal value As Byte())
			Me._hwFPFromFile = value
		End Set
	End Property
	Private _hwFPFromFile(255) As Byte

	''' <summary>
	''' Returns the total number of drivers of all devices in the array.
	''' </summary>
	Public ReadOnly Property Drivers() As UInteger
		Get
			' Each device counts its own drivers, eight per column it found (FindSlaves), so
			' three one-column devices give 24 and one two-column ICLive gives 16.
			Return CUInt(Me._Objects.Sum(Function(curAmp) CType(curAmp, IIconyx).Drivers))
		End Get
	End Property

	''' <summary>
	''' Returns a boolean indicating whether or not all the front-panel buttons 
	''' have been locked-out for all devices.
	''' </summary>
	Public ReadOnly Property ButtonsLocked() As Boolean
		Get
			' Every device must be locked. An empty array reports true.
			For Each curAmp As IIconyx In Me._Objects
				If Not curAmp.ButtonsLocked Then
					ButtonsLocked = False
					Exit Property
				End If
			Next
			ButtonsLocked = True
		End Get
	End Property

	''' <summary>
	''' Returns a boolean indicating whether or not all audio inputs are 
	''' enabled for all devices.
	''' </summary>
	Public Overrides ReadOnly Property InputPadOn() As Boolean
		Get
			' An empty array reports true.
			For Each curAmp As IAmp In Me._Objects
				If Not curAmp.InputPadOn Then
					InputPadOn = False
					Exit Property
				End If
			Next
			InputPadOn = True
		End Get
	End Property

	''' <summary>
	''' Returns a boolean indicating whether or not all devices in the array 
	''' have all their seven segment displays enabled.
	''' </summary>
	Public ReadOnly Property SevenSegDisplayOn() As Boolean
		Get
			' True as soon as one device reports its display on. False for an empty array.
			For Each curAmp As IIconyx In Me._Objects
				If curAmp.SevenSegDisplayOn Then
					SevenSegDisplayOn = True
					Exit Property
				End If
			Next
			SevenSegDisplayOn = False
		End Get
	End Property

	''' <summary>
	''' Returns a boolean detailing whether or not all devices in the array 
	''' have their rotaries connected.
	''' </summary>
	Public ReadOnly Property RotaryConnected() As Boolean
		Get
			For Each curAmp As IIconyx In Me._Objects
				If Not curAmp.RotaryConnected Then
					RotaryConnected = False
					Exit Property
				End If
			Next
			RotaryConnected = True
		End Get
	End Property

	''' <summary>
	''' Returns a boolean detailing whether or not the seven segment dots are set 
	''' to display on the devices.
	''' </summary>
	Public ReadOnly Property SevenSegDotsOn() As Boolean
		Get
			' True as soon as one device reports its dots on.
			For Each curAmp As IIconyx In Me._Objects
				If curAmp.SevenSegDotsOn Then
					SevenSegDotsOn = True
					Exit Property
				End If
			Next
			SevenSegDotsOn = False
		End Get
	End Property

	''' <summary>
	''' Gets the device's current digit being displayed on the seven segments of the front panel.
	''' </summary>
	''' <remarks>Returns -1 if the devices are all set to display different values.</remarks>
	Public ReadOnly Property CurrentSevenSegmentDigit() As Integer
		Get
			' -1 for an empty array or when any device shows a different digit.
			If Me._Objects.Count = 0 Then
				CurrentSevenSegmentDigit = -1
				Exit Property
			End If

			Dim curDigit As Integer = CType(Me._Objects.Item(0), IIconyx).CurrentSevenSegmentDigit
			For Each curBox As IIconyx In Me._Objects
				If curDigit <> curBox.CurrentSevenSegmentDigit Then
					CurrentSevenSegmentDigit = -1
					Exit Property
				End If
			Next
			CurrentSevenSegmentDigit = curDigit
		End Get
	End Property

	''' <summary>
	''' Read-only property that returns the temperature of the hottest channel 
	''' in the array.
	''' </summary>
	Public Overrides ReadOnly Property Temperature() As Integer
		Get
			' An empty array reports 0.
			If Me._Objects.Count = 0 Then
				Temperature = 0
				Exit Property
			End If

			Dim maxVal As Integer = CType(Me._Objects.Item(0), IAmp).Temperature
			For Each curAmp As IAmp In Me._Objects
				If maxVal < curAmp.Temperature Then maxVal = curAmp.Temperature
			Next
			Temperature = maxVal
		End Get
	End Property

	''' <summary>
	''' Read-only variable that contains the archived user preset metadata collected from 
	''' the array. Will be refreshed every third tx cycle when in RHAv1 compatibility 
	''' mode.
	''' </summary>
	Public ReadOnly Property PresetsMetadata() As List(Of String())
		Get
			Return Me._presetsMetadata
		End Get
	End Property
	Private _presetsMetadata As New List(Of String())

	''' <summary>
	''' Adds an object to the group provided that the object is of 
	''' the correct type/model.
	''' </summary>
	Public Overrides Sub AddToGroup(ByRef NewItem As IAdjustable)
		' Only IIconyx devices are accepted, and others are dropped without notice. The first
		' accepted device sets the model while it is "Unknown", and later devices must match it.
		If (TypeOf (NewItem) Is IIconyx) Then
			If Me.ICType = "Unknown" Or Me.ICType = CType(NewItem, IAmp).AmpModel Then
				MyBase.AddToGroup(NewItem)
				' The ICType setter ignores names it does not list. A model outside that list
				' leaves the type "Unknown", and the next device of any model is then accepted.
				If Me.ICType = "Unknown" Then Me.ICType = CType(NewItem, IAmp).AmpModel
				Me.CheckType()
			End If
		End If
	End Sub

	''' <summary>
	''' Inserts a device(s) into the array at the position based on the provided 
	''' index value.
	''' </summary>
	''' <param name="NewItem">Reference to the instance of the object to be 
	''' inserted.</param>
	Public Overrides Sub Insert(ByVal index As Integer, ByRef NewItem As IAdjustable)
		'--Verify that the amp type is acceptable BEFORE adding.
		If (TypeOf (NewItem) Is IIconyx) Then
			If Me.ICType = "Unknown" Or Me.ICType = CType(NewItem, IAmp).AmpModel Then
				MyBase.Insert(index, NewItem)
				If Me.ICType = "Unknown" Then Me.ICType = CType(NewItem, IAmp).AmpModel
				Me.CheckType()
			End If
		End If
	End Sub

	''' <summary>
	''' Removes a member(s) of the group.
	''' </summary>
	''' <param name="RemItem"> Reference to the member to be removed.</param>
	Public Overrides Sub DelFromGroup(ByRef RemItem As IAdjustable)
		MyBase.DelFromGroup(RemItem)
		If Me._Objects.Count = 0 Then
			' Emptying the array resets the model, so a device of another model can be added next.
			Me.ICType = "Unknown"
			Me._Array.ArrayType = RHArrayType.Undefined
		Else
			Me.CheckType()
		End If
	End Sub

	''' <summary>
	''' Rechecks the type/model of devices contained in the array and assigns 
	''' an array type based on that/those device(s).
	''' </summary>
	Private Sub CheckType()
		'--Verify the array type.
		Select Case Me.ICType
			' The type comes from the model and the module count. A count with no case here leaves
			' the previous array type in place, for example an ICR array of 5 or 7 modules.
			Case "ICLiveR", "ICL-FR"
				'--Check the amount of modules present.
				Select Case Me._Objects.Count
					Case 1
						'-- -8 Aux/RHA Speaker Stack
						Me._Array.ArrayType = RHArrayType.ICLive8
					Case 2
						'-- -32 Aux/RHA Speaker Stack
						Me._Array.ArrayType = RHArrayType.ICLive16
					Case 3
						'-- -32 Aux/RHA Speaker Stack + -24
						Me._Array.ArrayType = RHArrayType.ICLive24
				End Select
			Case "IC16/8R"
				'--Check the amount of modules present.
				Select Case Me._Objects.Count
					Case 1
						'-- -16
						Me._Array.ArrayType = RHArrayType.IC168
					Case 2
						'-- -32/-8s
						Me._Array.ArrayType = RHArrayType.IC3216
				End Select
			Case "ICR"
				'--Check the amount of modules present.
				Select Case Me._Objects.Count
					Case 1
						'-- -9
						Me._Array.ArrayType = RHArrayType.IC8
					Case 2
						'-- -18
						Me._Array.ArrayType = RHArrayType.IC16
					Case 3
						'-- -18/-9
						Me._Array.ArrayType = RHArrayType.IC24
					Case 4
						'-- -18/-18
						Me._Array.ArrayType = RHArrayType.IC32
					Case 6
						'-- -18/-18/-18
						Me._Array.ArrayType = RHArrayType.IC48
					Case 8
						'-- -18/-18/-18/-18
						Me._Array.ArrayType = RHArrayType.IC64
				End Select
			Case "ICSquare", "ICSquaredR"
				'--Check the amount of modules present.
				Select Case Me._Objects.Count
					Case 1
						'-- -9
						Me._Array.ArrayType = RHArrayType.ICSquared8
					Case 2
						'-- -18
						Me._Array.ArrayType = RHArrayType.ICSquared16
					Case 3
						'-- -18/-9
						Me._Array.ArrayType = RHArrayType.ICSquared24
					Case 4
						'-- -18/-18
						Me._Array.ArrayType = RHArrayType.ICSquared32
					Case 5
						'-- -18/-18/-9
						Me._Array.ArrayType = RHArrayType.ICSquared40
					Case 6
						'-- -18/-18/-18
						Me._Array.ArrayType = RHArrayType.ICSquared48
					Case 8
						'-- -18/-18/-18/-18
						Me._Array.ArrayType = RHArrayType.ICSquared64
					Case 10
						'-- -18/-18/-18/-18/-18
						Me._Array.ArrayType = RHArrayType.ICSquared80
					Case 12
						'-- -18/-18/-18/-18/-18/-18
						Me._Array.ArrayType = RHArrayType.ICSquared96
				End Select
		End Select

		' Any change of membership discards the array's lobes and BeamWare1 properties. Exceptions
		' raised while doing so are ignored.
		Try
			Me._Array.Lobes.Clear()
			Me._Array.BeamWare1Properties = Nothing
		Catch

		End Try
	End Sub

	''' <summary>
	''' Enables the dots on all seven segment displays in the array.
	''' </summary>
	Public Sub EnableSevenSegmentDots()
		For Each thisBox As IIconyx In Me._Objects
			thisBox.EnableSevenSegmentDots()
		Next
	End Sub

	''' <summary>
	''' Returns the highest Micro version amongst the devices in the array. 
	''' Important when reading parameters.
	''' </summary>
	''' <returns>The highest micro version as a string.</returns>
	''' <remarks>Note that the minimum micro version is "v0.00".</remarks>
	Public Function MicroCversion() As String
		Dim minMicro As String = "v0.00"

		For Each curAmp As IAmp In Me._Objects
			' Versions compare as strings, character by character, starting from "v0.00".
			If curAmp.MicroCversion > minMicro Then minMicro = curAmp.MicroCversion
		Next

		MicroCversion = minMicro
	End Function

	''' <summary>
	''' Returns the common hardware config of the array. If the configs of the 
	''' devices differ, it returns an empty config.
	''' </summary>
	Public Function HardwareData() As Byte()
		' Only bytes 29 to 108 are compared, 80 bytes from 29, and the rest may differ. On a match
		' device 0's whole buffer is returned. On a difference, or for an empty array, the result
		' is a 256-byte zero buffer.
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareData(0)
			For x As Integer = 1 To Me._Objects.Count - 1
				If Not iconBuf.ToList.GetRange(29, 80).ToArray.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareData(0).ToList.GetRange(29, 80).ToArray) Then
					HardwareData = buffer
					Exit Function
				End If
			Next
			HardwareData = iconBuf
		Else
			HardwareData = buffer
		End If
	End Function

	''' <summary>
	''' Returns the common hardware extra config of the array. If the array 
	''' varies in any way, it returns an empty config.
	''' </summary>
	Public Function HardwareExtraData() As Byte()
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareExtraData(0)
			For x As Integer = 1 To Me._Objects.Count - 1
				' Extra data must match in full, unlike the main hardware data.
				If Not iconBuf.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareExtraData(0)) Then
					HardwareExtraData = buffer
					Exit Function
				End If
			Next
			HardwareExtraData = iconBuf
		Else
			HardwareExtraData = buffer
		End If
	End Function

	''' <summary>
	''' Returns the common hardware front panel config of the array. If the array 
	''' varies in any way, it returns an empty config.
	''' </summary>
	Public Function HardwareFPData() As Byte()
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareFPData(0)
			For x As Integer = 1 To Me._Objects.Count - 1
				If Not iconBuf.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareFPData(0)) Then
					HardwareFPData = buffer
					Exit Function
				End If
			Next
			HardwareFPData = iconBuf
		Else
			HardwareFPData = buffer
		End If
	End Function

	''' <summary>
	''' Returns the common hardware config of the array for a given preset. If the 
	''' configs of the devices differ, it returns an empty config.
	''' </summary>
	Public Function HardwareData(ByVal preset As Byte) As Byte()
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareData(0, preset)
			For x As Integer = 1 To Me._Objects.Count - 1
				If Not iconBuf.ToList.GetRange(29, 80).ToArray.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareData(0, preset).ToList.GetRange(29, 80).ToArray) Then
					HardwareData = buffer
					Exit Function
				End If
			Next
			HardwareData = iconBuf
		Else
			HardwareData = buffer
		End If
	End Function

	''' <summary>
	''' Returns the common hardware extra config of the array. If the array 
	''' varies in any way, it returns an empty config.
	''' </summary>
	Public Function HardwareExtraData(ByVal preset As Byte) As Byte()
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareExtraData(0, preset)
			For x As Integer = 1 To Me._Objects.Count - 1
				If Not iconBuf.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareExtraData(0, preset)) Then
					HardwareExtraData = buffer
					Exit Function
				End If
			Next
			HardwareExtraData = iconBuf
		Else
			HardwareExtraData = buffer
		End If
	End Function

	''' <summary>
	''' Returns the common hardware front panel config of the array. If the array 
	''' varies in any way, it returns an empty config.
	''' </summary>
	Public Function HardwareFPData(ByVal preset As Byte) As Byte()
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareFPData(0, preset)
			For x As Integer = 1 To Me._Objects.Count - 1
				If Not iconBuf.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareFPData(0, preset)) Then
					HardwareFPData = buffer
					Exit Function
				End If
			Next
			HardwareFPData = iconBuf
		Else
			HardwareFPData = buffer
		End If
	End Function

	''' <summary>
	''' Returns the common preset DSP data of the given sector for a given preset. If the array 
	''' varies in any way, it returns an empty config.
	''' </summary>
	''' <param name="preset">The preset index to test.</param>
	''' <param name="address">The memory address to test.</param>
	''' <returns>Common DSP data in the form of a byte array.</returns>
	Public Function PresetDSPData(ByVal preset As Byte, ByVal address As Byte) As Byte()
		Dim buffer(255) As Byte
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).PresetDSPData(0, preset, address)
			For x As Integer = 1 To Me._Objects.Count - 1
				Dim iterDSPData As Byte() = CType(Me._Objects(x), IIconyx).PresetDSPData(0, preset, address)
				' Buffers of different lengths never match. Buffers of equal length match with up
				' to 10 differing bytes, so 11 differences return the zero buffer.
				If iconBuf.Count <> iterDSPData.Count Then
					Return buffer
				End If
				Dim difference As Integer = 0
				For y As Integer = 0 To iconBuf.Count - 1
					If iconBuf(y) <> iterDSPData(y) Then difference += 1
				Next
				If difference > 10 Then
					Return buffer
				End If
			Next
			PresetDSPData = iconBuf
		Else
			PresetDSPData = buffer
		End If
	End Function

	''' <summary>
	''' Enables the seven segment displays on all devices in the array, updating a 
	''' global variable for reopens.
	''' </summary>
	Public Sub EnableSevenSegmentDisplay()
		For curIndex As Integer = 0 To Me._Objects.Count - 1
			CType(Me._Objects.Item(curIndex), IIconyx).EnableSevenSegmentDisplay()
		Next
	End Sub

	''' <summary>
	''' Disables the seven segment displays on all devices in the array, updating a 
	''' global variable for reopens.
	''' </summary>
	Public Sub DisableSevenSegmentDisplay()
		For curIndex As Integer = 0 To Me._Objects.Count - 1
			CType(Me._Objects.Item(curIndex), IIconyx).DisableSevenSegmentDisplay()
		Next
	End Sub

	''' <summary>
	''' Writes hardware and DSP data to devices in the array.
	''' </summary>
	''' <param name="e">Tuple containing ordering info.</param>
	Public Sub WriteData(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
		' The argument is an object array. Item 0 is the column height map with one entry per
		' device. Item 1 is passed to each device unchanged.
		Dim delimitedArgs As Object() = CType(e.Argument, Object())
		Dim heightMap As List(Of RHColumn) = CType(delimitedArgs(0), List(Of RHColumn))
		Dim summary As New List(Of String)

		'--Modify the worker.
		Dim bwWorker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
		If Not System.Object.Equals(bwWorker, Nothing) Then '--Sanity check.
			' Every device is shown as waiting first, so the progress display lists them all
			' before any write begins.
			For curIndex As Integer = Me._Objects.Count - 1 To 0 Step -1
				bwWorker.ReportProgress(0, "Waiting..." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			Next
		End If

		Dim chosenColumn As List(Of RHColumn)
		' Devices are written from last to first. The device at index i gets height-map entry
		' Count-1-i, so with three devices index 2 takes entry 0 and index 0 takes entry 2.
		For curIndex As Integer = Me._Objects.Count - 1 To 0 Step -1
			chosenColumn = New List(Of RHColumn)
			chosenColumn.Add(heightMap.Item(Me._Objects.Count - 1 - curIndex))

			Dim curAmp As IIconyx = CType(Me._Objects.Item(curIndex), IIconyx)

			'--Toggle write confirmation if the IC has an application that supports
			''--CboxAppOver10 features, IE win95!
			Dim enableAppCompat As Boolean = False
			Try
				' Characters 1 to 4 of the micro version are parsed, so "v4.12" gives 4.12 and
				' turns the option on. A version under five characters, or one that is not
				' numeric, throws and leaves the option off.
				Dim temp As Double = Utils.ParseDouble(curAmp.MicroCversion.Substring(1, 4))
				enableAppCompat = (temp >= 4)
			Catch ex As Exception
				'--utter nonsense micro version
			End Try

			' The device's result text decides the outcome. "success" in any case counts as done,
			' and anything else as an error.
			summary.Add("[" & curAmp.MACAddress(0) & "]:" & vbCrLf & curAmp.WriteData(sender, New System.ComponentModel.DoWorkEventArgs(New Object() {chosenColumn, delimitedArgs(1), False, enableAppCompat})))
			If summary(summary.Count - 1).ToLower.Contains("success") Then
				bwWorker.ReportProgress(100, "Done." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			Else
				bwWorker.ReportProgress(100, "Error." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			End If
		Next

		Dim sumStr As String = "Summary:"
		' Summaries were gathered last device first, so reading them backwards lists device 0
		' first.
		For curIndex As Integer = summary.Count - 1 To 0 Step -1
			sumStr &= vbCrLf & summary.Item(curIndex)
		Next
		' The system-modal box holds this worker until it is dismissed.
		MsgBox(sumStr, CType(MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.SystemModal, Microsoft.VisualBasic.MsgBoxStyle), "DALROTO")
	End Sub

	''' <summary>
	''' Writes out a given hardware and DSP preset to devices in the array.
	''' </summary>
	Public Sub WritePreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
		' Argument items are: 0 the preset number, 1 the height map, 2 and 3 passed through. Each
		' device gets a one-entry column list in place of the map.
		Dim delimitedArgs As Object() = CType(e.Argument, Object())
		Dim presetNum As Byte = CType(delimitedArgs(0), Byte)
		Dim heightMap As List(Of RHColumn) = CType(delimitedArgs(1), List(Of RHColumn))
		Dim summary As New List(Of String)

		'--Modify the worker.
		Dim bwWorker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
		If Not System.Object.Equals(bwWorker, Nothing) Then '--Sanity check.
			For curIndex As Integer = Me._Objects.Count - 1 To 0 Step -1
				bwWorker.ReportProgress(0, "Waiting..." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			Next
		End If

		Dim chosenColumn As List(Of RHColumn)
		For curIndex As Integer = Me._Objects.Count - 1 To 0 Step -1
			chosenColumn = New List(Of RHColumn)
			chosenColumn.Add(heightMap.Item(Me._Objects.Count - 1 - curIndex))
			Dim curAmp As IIconyx = CType(Me._Objects.Item(curIndex), IIconyx)
			summary.Add("[" & curAmp.MACAddress(0) & "]:" & vbCrLf & curAmp.WritePreset(sender, New System.ComponentModel.DoWorkEventArgs(New Object() {delimitedArgs(0), chosenColumn, delimitedArgs(2), delimitedArgs(3)})))
			If summary(summary.Count - 1).ToLower.Contains("success") Then
				bwWorker.ReportProgress(100, "Done." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")

			Else
				bwWorker.ReportProgress(100, "Error." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			End If
		Next

		Dim sumStr As String = "Summary:"
		For curIndex As Integer = summary.Count - 1 To 0 Step -1
			sumStr &= vbCrLf & summary.Item(curIndex)
		Next

		' The summary is also placed in the worker result before the box is shown.
		e.Result = sumStr
		MsgBox(sumStr, CType(MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.SystemModal, Microsoft.VisualBasic.MsgBoxStyle), "DALROTO")
	End Sub

	''' <summary>
	''' Writes out DSP data to devices in the array.
	''' </summary>
	Public Sub WriteDSPPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
		Dim summary As New List(Of String)

		'--Modify the worker.
		Dim bwWorker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
		If Not System.Object.Equals(bwWorker, Nothing) Then '--Sanity check.
			For curIndex As Integer = Me._Objects.Count - 1 To 0 Step -1
				bwWorker.ReportProgress(0, "Waiting..." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			Next
		End If

		For curIndex As Integer = Me._Objects.Count - 1 To 0 Step -1
			Dim curAmp As IIconyx = CType(Me._Objects.Item(curIndex), IIconyx)
			' Every device receives the same event arguments object that this method was given.
			summary.Add("[" & curAmp.MACAddress(0) & "]:" & vbCrLf & curAmp.WriteDSPPreset(sender, e))
			If summary.Item(summary.Count - 1).ToLower.Contains("success") Then
				bwWorker.ReportProgress(100, "Done." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")

			Else
				bwWorker.ReportProgress(100, "Error." & Environment.NewLine & "[" & CType(Me._Objects.Item(curIndex), IAmp).MACAddress(0) & "]")
			End If
		Next

		Dim sumStr As String = "Summary:"
		For curIndex As Integer = summary.Count - 1 To 0 Step -1
			sumStr &= vbCrLf & summary.Item(curIndex)
		Next

		MsgBox(sumStr, CType(MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.SystemModal, Microsoft.VisualBasic.MsgBoxStyle), "DALROTO")
	End Sub

	''' <summary>
	''' Returns a list of all MAC addresses in an array.
	''' </summary>
	Private Function MACList() As List(Of String)
		Dim output As New List(Of String)
		For Each curAmp As IAmp In Me._Objects
			output.Add(curAmp.MACAddress(0))
		Next
		MACList = output
	End Function

	''' <summary>
	''' Sets up a group of IIconyx object to start the first attribute in the IAmp class. This is 
	''' called when a group is first created so that the adjustment screen can be displayed.
	''' </summary>
	''' <returns>Boolean indicating whether or NOT any attributes can be adjusted for the device.</returns>
	''' <remarks>This function is overriden for the appropriate devices.</remarks>
	Public Overrides Function EnableAttributeInGroup(ByVal AttributeToEnable As String) As Boolean
		Me.UseAttribute(AttributeToEnable)
		Return True
	End Function

	''' <summary>
	''' Returns true if this array's hardware configs match, false if not.
	''' </summary>
	Public Function HWDataMatch() As Boolean
		'--Make sure the array is sane.
		If Me._Objects.Count > 0 Then
			Dim iconBuf As Byte() = CType(Me._Objects(0), IIconyx).HardwareData(0)
			For x As Integer = 1 To Me._Objects.Count - 1
				If Not iconBuf.ToList.GetRange(29, 80).ToArray.SequenceEqual(CType(Me._Objects(x), IIconyx).HardwareData(0).ToList.GetRange(29, 80).ToArray) Then
					Return False
				End If
			Next
		Else
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Returns true if this array's preset data matches, false if not.
	''' </summary>
	Public Function PresetDataMatch() As Boolean
		'--Reset this array's stored data.
		Me._presetsMetadata.Clear()

		'--Make sure the array is sane.
		If Me._Objects.Count > 0 And Me.PresetMetaDataCollected Then
			' The checked range depends on the array. An ICL array of more than 16 drivers starts
			' at 30, one of 16 at 10, and anything else at 0. When any member is offline, the
			' start moves up by 4 for ICL and by 1 for others.
			Dim lastPreset As Byte = 0
			If Me.ICType.StartsWith("ICL") And Me.Drivers > 16 Then
				lastPreset = 30
			ElseIf Me.ICType.StartsWith("ICL") And Me.Drivers > 8 Then
				lastPreset = 10
			End If
			If Not Me.Alive Then
				If Me.ICType.StartsWith("ICL") Then
					lastPreset += 4
				Else
					lastPreset += 1
				End If
			End If
			' The check runs to the end of the start's decade. Start 34 gives 34 to 39, start 0
			' gives 0 to 9, and start 1 gives 1 to 9.
			Dim endPreset As Byte = CByte(((Math.Floor(lastPreset / 10) + 1) * 10) - 1)

			For curPreset As Byte = lastPreset To endPreset

				'--Get the first hardware config from the array to use as a base.
				Dim myHardwareData As Byte() = Nothing
				Dim myDSPData As Byte() = Nothing
				' Hardware data is FIR metadata entry 1 and DSP data is DSP entry 0, taken from
				' the record whose memory location equals the preset. Device 0 is the reference,
				' and if it lacks either, the whole check fails.
				For Each myData As IIconyx.PresetData In CType(Me._Objects.Item(0), IIconyx).PresetsRawMetadata
					If myData.MemoryLocation = curPreset Then
						If myData.FIRMetaData.Count > 1 Then myHardwareData = myData.FIRMetaData.Item(1)
						If myData.DSPData.Count > 0 Then myDSPData = myData.DSPData.Item(0)
						Exit For
					End If
				Next
				If Not myHardwareData Is Nothing And Not myDSPData Is Nothing Then
					For curObj As Integer = 1 To Me._Objects.Count - 1
						'--Check that the curAmp is 'in-sync' with the rest of the array.
						Dim curHardwareData As Byte() = Nothing
						Dim curDSPData As Byte() = Nothing
						For Each myData As IIconyx.PresetData In CType(Me._Objects.Item(curObj), IIconyx).PresetsRawMetadata
							If myData.MemoryLocation = curPreset Then
								If myData.FIRMetaData.Count > 1 Then curHardwareData = myData.FIRMetaData.Item(1)
								If myData.DSPData.Count > 0 Then curDSPData = myData.DSPData.Item(0)
								Exit For
							End If
						Next
						' A device is rejected only when both its hardware and its DSP data differ
						' from device 0. A difference in just one still passes.
						If curHardwareData Is Nothing Or curDSPData Is Nothing Then Return False
						If Not myHardwareData.SequenceEqual(curHardwareData) And Not myDSPData.SequenceEqual(curDSPData) Then
							'--Vast mismatch... abort entire process.
							Return False
						End If
					Next
				Else
					Return False
				End If
			Next
		Else
			' An empty array, or one whose devices have not all collected metadata, never matches.
			Return False
		End If

		'--If we've made it this far, then update the array with a fresh copy of the preset data to save.
		CType(Me._Objects(0), IIconyx).RefreshPresetsMetaData()
		Me._presetsRawMetadata = CType(Me._Objects(0), IIconyx).PresetsRawMetadata
		Me._presetsMetadata = CType(Me._Objects(0), IIconyx).PresetsMetadata
		Return True
	End Function


	''' <summary>
	''' Returns true if the array has prest data available and false if the array does
	''' not posesse all the preset meta-data.
	''' </summary>
	''' <value>Boolean.</value>
	Public ReadOnly Property PresetMetaDataCollected() As Boolean
		Get
			' An empty array reports true.
			For Each curBox As IIconyx In Me._Objects
				If Not curBox.PresetMetaDataCollected Then Return False
			Next
			Return True
		End Get
	End Property

	''' <summary>
	''' Returns TRUE if all devices in the array are online in the current Poller
	''' list. False otherwise.
	''' </summary>
	Public ReadOnly Property Alive() As Boolean
		Get
			' An empty array reports true.
			For Each curBox As IAmp In Me._Objects
				If Not curBox.Alive Then Return False
			Next
			Return True
		End Get
	End Property

	''' <summary>
	''' Indicates the last user preset loaded on the array. If all the preset numbers are 
	''' not consistent, or if no presets have been loaded, then 255 is returned.
	''' </summary>
	''' <value>Byte.</value>
	Public Property LastPresetLoaded() As Byte
		Get
			' 255 when the array is empty or devices disagree.
			If Me._Objects.Count > 0 Then
				Dim commLevel As Byte = CType(Me._Objects.Item(0), IIconyx).LastPresetLoaded
				For Each curIcon As IIconyx In Me._Objects
					If curIcon.LastPresetLoaded <> commLevel Then Return 255
				Next

				Return commLevel
			Else
				Return 255
			End If
		End Get
		Set(ByVal value As Byte)
			If Me._Objects.Count > 0 Then
				For Each myAmp As IIconyx In Me._Objects
					myAmp.LastPresetLoaded = value
				Next
			End If
		End Set
	End Property

	''' <summary>
	''' Contains information on whether or not the front panel displays on devices
	''' in this array are set by default to ON. If not, this property will indicate 
	''' FALSE.
	''' </summary>
	''' <value>Boolean.</value>
	Public ReadOnly Property SevenSegDisplayDefaultOn() As Boolean
		Get
			For Each curBox As IIconyx In Me._Objects
				If Not curBox.SevenSegDisplayDefaultOn Then Return False
			Next
			Return True
		End Get
	End Property

	''' <summary>
	''' Read-only variable that contains the archived user preset raw metadata collected 
	''' from the array. Will be refreshed every transmit cycle.
	''' </summary>
	Public ReadOnly Property PresetsRawMetadata() As List(Of IIconyx.PresetData)
		Get
			Return Me._presetsRawMetadata
		End Get
	End Property
	Private _presetsRawMetadata As New List(Of IIconyx.PresetData)

	''' <summary>
	''' Given a byte array of data, the object is able to parse and save BeamWare 1
	''' data to its array's BW1 Properties field.
	''' </summary>
	''' <param name="data"></param>
	''' <remarks></remarks>
	Public Sub ApplyBW1ExtraData(ByVal data As Byte())
		'--Sanity check.
		If (data.Length Mod 128 <> 0) Or (data.Length = 0) Then Exit Sub

		Dim AACount As Byte = data(0)
		' The layout is recognised by reading a float at offset 61. A value beyond ±1000, or a
		' non-zero value smaller than 0.001 in magnitude, means the older layout. Anything else,
		' zero included, means the newer one. Blocks that are empty or not a multiple of 128 bytes
		' were already ignored above.
		Dim version2 As Single = BitConverter.ToSingle(data, 61)
		Dim v2Read As Boolean = True
		If version2 < -1000 Or version2 > 1000 Or (version2 > 0 And version2 < 0.001) Or (version2 < 0 And version2 > -0.001) Then
			v2Read = False
		End If
		If v2Read Then
			'--New beamware 1 style written data...
			If AACount > 0 Then
				' Newer layout: each audience area takes 20 bytes from offset 1 (P1 X, P1 Y, P2 X,
				' P2 Y, ear height). Area 2 therefore starts at 41, and all areas must end by 60.
				RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", AACount)
				For curAA As Byte = 0 To AACount - 1
					Dim p1X As Single = BitConverter.ToSingle(data, curAA * 20 + 1)
					Dim p1Y As Single = BitConverter.ToSingle(data, curAA * 20 + 5)
					Dim p2X As Single = BitConverter.ToSingle(data, curAA * 20 + 9)
					Dim p2Y As Single = BitConverter.ToSingle(data, curAA * 20 + 13)
					Dim earHeight As Single = BitConverter.ToSingle(data, curAA * 20 + 17)

					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P1.X", p1X)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P1.Y", p1Y)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P2.X", p2X)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P2.Y", p2Y)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].EarHeight", earHeight)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].EarHeightPreset", BeamWare1.EarHeightPresetEnum.Custom)
				Next
			End If

			' In the newer layout the position Y float sits at 61, the same bytes used for the
			' layout test, with Z at 65 and tilt at 69.
			Dim yPos As Single = BitConverter.ToSingle(data, 61)
			Dim zPos As Single = BitConverter.ToSingle(data, 65)
			Dim tiltAng As Single = BitConverter.ToSingle(data, 69)

			RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", yPos)
			RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", zPos)
			RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", tiltAng)

			Dim commBytes As New List(Of Byte)
			' Comment bytes run from offset 73 to 123 and stop at the first 255. They are UTF-8,
			' as BeamWare II writes them.
			For curByteI As Integer = 73 To 123
				If data(curByteI) = 255 Then Exit For
				commBytes.Add(data(curByteI))
			Next
			Dim commStr As String = System.Text.Encoding.UTF8.GetString(commBytes.ToArray())
			RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", commStr)
		Else
			'--old beamware 1 style written data...
			If AACount > 0 Then
				' Older layout: 16 bytes per area from offset 1 with no ear height, so every area
				' takes the global ear height.
				RHArray.BeamWare1Properties.setValue("Szene.AudienceAreas.Count", AACount)
				For curAA As Byte = 0 To AACount - 1
					Dim p1X As Single = BitConverter.ToSingle(data, curAA * 16 + 1)
					Dim p1Y As Single = BitConverter.ToSingle(data, curAA * 16 + 5)
					Dim p2X As Single = BitConverter.ToSingle(data, curAA * 16 + 9)
					Dim p2Y As Single = BitConverter.ToSingle(data, curAA * 16 + 13)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P1.X", p1X)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P1.Y", p1Y)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P2.X", p2X)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].P2.Y", p2Y)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].EarHeight", BeamWare1.LineArrayApplication.GlobalEarHeight)
					RHArray.BeamWare1Properties.setValue("Szene.AudienceArea[" & curAA.ToString & "].EarHeightPreset", BeamWare1.EarHeightPresetEnum.Custom)
				Next
			End If

			' The older layout places Y, Z and tilt at 49, 53 and 57, and the comment at 61 to
			' 123.
			Dim yPos As Single = BitConverter.ToSingle(data, 48 + 1)
			Dim zPos As Single = BitConverter.ToSingle(data, 48 + 5)
			Dim tiltAng As Single = BitConverter.ToSingle(data, 48 + 9)

			RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Y", yPos)
			RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].Position.Z", zPos)
			RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].CradleAngle", tiltAng)

			Dim commBytes As New List(Of Byte)
			For curByteI As Integer = 48 + 13 To 48 + 75
				If data(curByteI) = 255 Then Exit For
				commBytes.Add(data(curByteI))
			Next
			Dim commStr As String = System.Text.Encoding.UTF8.GetString(commBytes.ToArray())
			RHArray.BeamWare1Properties.setValue("Szene.ProjectComment", commStr)
		End If

		'--If we have anything for DSP Data...
		If data.Length > 128 Then
			'--If Byte 128 does not read 255 then we have data to insert.
			If data(128) <> 255 Then
				' The second 128-byte block starts with a pre-EQ count at 128, where 255 means
				' none. That many floats follow from 129, then one area-flag byte at 129 + 4 *
				' count.
				Dim nPreEQ As Integer = data(128)
				Dim preEQGains(nPreEQ - 1) As Single
				For curPreEQVal As Integer = 0 To nPreEQ - 1
					Dim curFloat As Single = BitConverter.ToSingle(data, 128 + 1 + (4 * curPreEQVal))
					preEQGains(curPreEQVal) = curFloat
				Next
				Dim preEQAreas As Byte = data(128 + 1 + (nPreEQ * 4))
				Dim preEQAreasList As New List(Of Integer)
				' The flag byte picks areas. An odd value gives area 0 only. An even value gives
				' area 1, and a multiple of 4 adds area 2. Flags 3, 2 and 4 give [0], [1] and [1,
				' 2].
				If preEQAreas Mod 2 <> 0 Then preEQAreasList.Add(0)
				If preEQAreas Mod 2 = 0 Then preEQAreasList.Add(1)
				If preEQAreas Mod 4 = 0 Then preEQAreasList.Add(2)
				RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ.Count", nPreEQ)
				For curPreEQIndex As Integer = 0 To nPreEQ - 1
					RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQ[" & curPreEQIndex.ToString & "]", preEQGains(curPreEQIndex))
				Next

				RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas.Count", preEQAreasList.Count)
				For curSubArrayIndex As Integer = 0 To preEQAreasList.Count - 1
					RHArray.BeamWare1Properties.setValue("Szene.LineArrays[0].PreEQAreas[" & curSubArrayIndex.ToString & "]", preEQAreasList.Item(curSubArrayIndex))
				Next
			End If
		End If
	End Sub

	''' <summary>
	''' Evaluates whether or not the boxes' DIP switchs are set correctly for the 
	''' array configuration.  Returns true if DIP order appears to be set correctly. 
	''' </summary>
	''' <returns>Boolean indicating if DIP order is okay.</returns>
	''' <remarks>Provides only basic checking at this time.</remarks>
	Public Function DIPOrderOK() As Boolean
		Select Case Me.ICType
			Case "ICLiveHybrid24"
				'--To have a hybrid, make sure there are 3 boxes connected.
				If Me._Objects.Count <> 3 Then Return False
				' Only "ICLiveHybrid24" is checked. It needs exactly three devices, the first two
				' ICLive or ICL-F and the third ICL-LM. Every other type passes.
				Dim isOkay = (CType(Me._Objects(0), IIconyx).RHArray.ArrayTypeStr.Contains("ICLive") Or CType(Me._Objects(0), IIconyx).RHArray.ArrayTypeStr.Contains("ICL-F")) And _
						(CType(Me._Objects(1), IIconyx).RHArray.ArrayTypeStr.Contains("ICLive") Or CType(Me._Objects(1), IIconyx).RHArray.ArrayTypeStr.Contains("ICL-F")) And _
						(CType(Me._Objects(2), IIconyx).RHArray.ArrayTypeStr.Contains("ICL-LM"))
				Return isOkay

			Case Else
				Return True
		End Select
	End Function

	''' <summary>
	''' Returns a boolean detailing whether or not the audio devices are in order.
	''' Only used to simulate order enforcement; this is done thru the dip switches 
	''' on the hardware.
	''' </summary>
	''' <param name="presetNum">Byte containing the preset which to check.</param>
	Public Function PresetOrderOK(ByVal presetNum As Byte) As Boolean
		'if nonsense, return true
		If presetNum Mod 10 = 0 Then Return True
		' Presets whose number ends in 0 are not checked. The expected position is Count - index:
		' with three devices, index 0 must report 3 and index 2 must report 1.
		Dim curColData As RHColumnData
		For curIndex As Integer = 0 To Me.ObjectCount - 1
			curColData = New RHColumnData(CType(Me._Objects(curIndex), IIconyx).HardwareData(0, presetNum))
			If curColData.PosInArray <> Me.ObjectCount - curIndex Then Return False
		Next
		Return True
	End Function

	''' <summary>
	''' Changes the seven segment display of devices in the array to the provided digit.
	''' </summary>
	Public Sub ChangeSevenSegmentDigit(ByVal digit As Byte)
		For curIndex As Integer = 0 To Me._Objects.Count - 1
			CType(Me._Objects.Item(curIndex), IIconyx).ChangeSevenSegmentDigit(digit)
		Next
	End Sub

	''' <summary>
	''' Refreshes the array's archived metadata with current user preset data in each class 
	''' object.
	''' </summary>
	Public Sub RefreshPresetsMetadata()
		Me._presetsMetadata.Clear()
		Me._presetsMetadata.AddRange(PresetRows(Me._presetsRawMetadata, Me.ICType, Me.Drivers, Me.RHArray.ArrayTypeStr))
	End Sub

	''' <summary>
	''' The rows of PresetsMetadata for a set of raw presets, shared with the single units.
	''' </summary>
	Friend Shared Function PresetRows(ByVal rawMetadata As List(Of IIconyx.PresetData), ByVal icType As String, ByVal drivers As Integer, ByVal arrayTypeStr As String) As List(Of String())
		Dim rows As New List(Of String())

		' ICL arrays over 8 drivers start at 40 for hybrids, 10 for 16 drivers and 30 for 24.
		' Everything else starts at 0. Ten slots are read from the start.
		Dim lastPreset As Byte = 0
		If icType.Contains("ICL") And drivers > 8 Then
			If arrayTypeStr.Contains("Hybrid") Then
				lastPreset = 40
			Else
				Select Case drivers
					Case 16
						lastPreset = 10
					Case 24
						lastPreset = 30
				End Select
			End If
		End If

		Dim DSPData, hwData, fpData As Byte()
		For curIndex As Byte = lastPreset To lastPreset + 9
			Dim curPos As Integer = curIndex
			If lastPreset <> 0 Then curPos = curIndex Mod lastPreset

			'--Find the preset information.
			hwData = Nothing : fpData = Nothing : DSPData = Nothing
			For Each storedData In rawMetadata
				If curIndex = storedData.MemoryLocation Then
					' Each record gives hardware data from FIR entry 0, front-panel data from FIR
					' entry 1 and DSP data from DSP entry 1. A slot with no hardware data adds no
					' row.
					If storedData.FIRMetaData.Count > 0 Then hwData = storedData.FIRMetaData(0)
					If storedData.FIRMetaData.Count > 1 Then fpData = storedData.FIRMetaData(1)
					If storedData.DSPData.Count > 1 Then DSPData = storedData.DSPData(1)
					Exit For
				End If
			Next

			If Not hwData Is Nothing Then
				Dim dataItem As New List(Of String)
				' Displayed numbers for ICL arrays: slots below 30 show ten higher (10 shows as
				' 20), and slots 40 and up show their last digit (43 shows as 3). Slots 30 to 39
				' show as stored.
				If icType.Contains("ICL") And curIndex < 30 Then
					dataItem.Add((curIndex + 10).ToString)
				ElseIf icType.Contains("ICL") And curIndex >= 40 Then
					dataItem.Add((curIndex Mod 10).ToString)
				Else
					dataItem.Add(curIndex.ToString)
				End If
				' Hardware or front-panel data that is all 255 or all 0 counts as empty, as does a
				' record without front-panel data. The row then holds an empty comment and "No
				' Data." in place of the lobes.
				If Not hwData.All(Function(curByte As Byte) curByte = 255) AndAlso _
						Not hwData.All(Function(curByte As Byte) curByte = 0) AndAlso _
						Not fpData Is Nothing AndAlso _
						Not fpData.All(Function(curByte As Byte) curByte = 255) AndAlso _
						Not fpData.All(Function(curByte As Byte) curByte = 0) Then
					Dim commStr As String = ""
					' The comment comes from front-panel bytes 61 to 123 and ends at the first
					' 255.
					For curByteI As Integer = 48 + 13 To 48 + 75
						If fpData(curByteI) = 255 Then Exit For
						commStr &= ChrW(fpData(curByteI)).ToString
					Next
					dataItem.Add(commStr)
					Dim hwArray As New RHColumnData(hwData)
					If hwArray IsNot Nothing Then
						If hwArray.lobes IsNot Nothing Then
							If hwArray.lobes.Count <> 0 Then
								Dim lobeStr As String = ""
								For Each curLobe As RHColumnDataLobe In hwArray.lobes
									If lobeStr <> "" Then lobeStr &= ", "
									' Beam centres are shown 1-based. For "Square" arrays they
									' become HF numbers. Outside engineering mode an even 1-based
									' centre c shows as c/2 and an odd one as (c+1)/2, so centres
									' 3 and 4 show as HF2 and HF3. In engineering mode every
									' centre uses (centre+2)/2, which gives a half value such as
									' HF2.5 for centre 3.
									Dim tempLobeStr As String = (curLobe.BeamCenter + 1).ToString
									If arrayTypeStr.Contains("Square") Then
										If (curLobe.BeamCenter + 1) Mod 2 = 0 And Not Inventory.Engineering Then
											tempLobeStr = "HF" & ((curLobe.BeamCenter + 1) / 2).ToString
										Else
											tempLobeStr = "HF" & ((curLobe.BeamCenter + 2) / 2).ToString
										End If
									End If
									' Each lobe reads like "(C: 5, S: 10°, O: 20°, -3dB)", with
									' entries joined by commas.
									lobeStr &= "(C: " & tempLobeStr & _
											", S: " & curLobe.Degrees & _
											ChrW(176) & ", O: " & curLobe.LobeSize & _
											ChrW(176) & ", " & curLobe.RelativeLevel & "dB)"

								Next
								dataItem.Add(lobeStr)
							Else
								dataItem.Add("No Steering.")
							End If
						Else
							dataItem.Add("")
						End If

					End If
				Else
					dataItem.Add("")
					dataItem.Add("No Data.")
				End If
				If Not DSPData Is Nothing Then
					' DSP data that is missing, all 255 or all 0 is reported as "N".
					If DSPData.All(Function(curByte As Byte) curByte = 255) Or DSPData.All(Function(curByte As Byte) curByte = 0) Then
						dataItem.Add("N")
					Else
						dataItem.Add("Y")
					End If
				Else
					dataItem.Add("N")
				End If
				' Row layout is [preset number, comment, lobe text, "Y" or "N" for DSP data].
				rows.Add(dataItem.ToArray)
			End If
		Next
		Return rows
	End Function

	''' <summary>
	''' Tells each device in the array to load its corresponding user preset passed as an 
	''' argument.
	''' </summary>
	Public Sub LoadPreset(ByVal preset As Byte)
		For Each curObject In Me._Objects
			Dim myAmp As IIconyx = CType(curObject, IIconyx)
			' Each device's load is queued on the thread pool. This returns before any load
			' finishes, and devices finish in no set order.
			System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf myAmp.LoadPreset, preset)
		Next
	End Sub

	''' <summary>
	''' Indicates whether or not all of the audio modules in the array have been set 
	''' to their corresponding user presets.
	''' </summary>
	''' <value>Boolean.</value>
	Public Property PresetLoaded() As Boolean
		Get
			' An empty array reports true.
			If Me._Objects.Count > 0 Then
				For Each curBox As CIconyx In Me._Objects
					If Not curBox.PresetLoaded Then Return False
				Next
			End If
			Return True
		End Get
		Set(ByVal value As Boolean)
			For Each myAmp As CIconyx In Me._Objects
				myAmp.PresetLoaded = value
			Next
		End Set
	End Property

	''' <summary>
	''' Tells each device in the array to enable all of its ADC channels.
	''' </summary>
	Public Sub EnableADC()
		For Each curObject In Me._Objects
			Dim myAmp As IAmp = CType(curObject, IAmp)
			' Each device gets one command per group of eight drivers, indexes 0 to Drivers/8 - 1.
			' A device with 16 drivers gets 0 and 1.
			For x As Byte = 0 To CType(CType(myAmp, IIconyx).Drivers / 8 - 1, Byte)
				myAmp.CommController.IconyxComm.EnableADC(myAmp.MACAddress(0), x)
			Next
		Next
	End Sub

	''' <summary>
	''' Tells each device in the array to disable all of its ADC channels.
	''' </summary>
	Public Sub DisableADC()
		For Each curObject In Me._Objects
			Dim myAmp As IAmp = CType(curObject, IAmp)
			For x As Byte = 0 To CType(CType(myAmp, IIconyx).Drivers / 8 - 1, Byte)
				myAmp.CommController.IconyxComm.DisableADC(myAmp.MACAddress(0), x)
			Next
		Next
	End Sub

	''' <summary>
	''' Erases DSP sectors on all devices in the array.
	''' </summary>
	Public Sub EraseDSPSector(ByVal preset As Byte)
		For Each curObject In Me._Objects
			Dim myAmp As IAmp = CType(curObject, IAmp)
			For x As Byte = 0 To CType(CType(myAmp, IIconyx).Drivers / 8 - 1, Byte)
				myAmp.CommController.IconyxComm.EraseDSPSector(myAmp.MACAddress(0), x, preset)
			Next
		Next
	End Sub

	''' <summary>
	''' Erases FIR sectors on all devices in the array.
	''' </summary>
	Public Sub EraseFIRSector(ByVal preset As Byte, ByVal adcToggle As Boolean)
		For Each curObject In Me._Objects
			Dim myAmp As IAmp = CType(curObject, IAmp)
			For x As Byte = 0 To CType(CType(myAmp, IIconyx).Drivers / 8 - 1, Byte)
				myAmp.CommController.IconyxComm.EraseFIRSector(myAmp.MACAddress(0), x, preset, adcToggle)
			Next
		Next
	End Sub

	''' <summary>
	''' Directs all the devices in the array to refresh their metadata fields.
	''' </summary>
	Public Sub RefreshPresetsRawMetaData()
		For Each curObj In Me._Objects
			Dim myAmp As IIconyx = CType(curObj, IIconyx)
			' Refreshes are queued the same way and may still be running when this returns.
			System.Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf myAmp.RefreshPresetsRawMetaData, Nothing)
		Next
	End Sub

	''' <summary>
	''' Returns the DSP version of the device in the array. If the versions do not 
	''' agree, "v0" is returned.
	''' </summary>
	Public ReadOnly Property DSPVersion() As String
		Get
			If Me._Objects.Count > 0 Then
				' "v0" for an empty or mixed array.
				Dim commVersion As String = CType(Me._Objects(0), IAmp).DSPversion
				For curObject As Integer = 1 To Me._Objects.Count - 1
					If Not Object.Equals(commVersion, CType(Me._Objects(curObject), IAmp).DSPversion) Then Return "v0"
				Next
				Return commVersion
			Else
				Return "v0"
			End If
		End Get
	End Property

	''' <summary>
	''' Returns the sample rate of the array. If the array's rates are mixed, 0 is 
	''' returned.
	''' </summary>
	Public ReadOnly Property SampleRate() As UInteger
		Get
			If Me._Objects.Count > 0 Then
				' 0 for an empty or mixed array.
				Dim commSampleRate As Integer = CType(Me._Objects(0), IAmp).SampleRate
				For curObject As Integer = 1 To Me._Objects.Count - 1
					If commSampleRate <> CType(Me._Objects(curObject), IAmp).SampleRate Then Return CType(0, UInteger)
				Next
				Return CType(commSampleRate, UInteger)
			Else
				Return CType(0, UInteger)
			End If
		End Get
	End Property

	''' <summary>
	''' Returns the latency value for the array. If devices differ, -1 is returned.
	''' </summary>
	Public ReadOnly Property Latency() As IAmp.LatencyType
		Get
			If Me._Objects.Count > 0 Then
				Dim commLatency As IAmp.LatencyType = CType(Me._Objects(0), IAmp).Latency
				For curObject As Integer = 1 To Me._Objects.Count - 1
					' Disagreeing devices give -1 cast to the enum. An empty array gives
					' OneAndOneThird.
					If commLatency <> CType(Me._Objects(curObject), IAmp).Latency Then Return CType(-1, IAmp.LatencyType)
				Next
				Return commLatency
			Else
				Return IAmp.LatencyType.OneAndOneThird
			End If
		End Get
	End Property

	''' <summary>
	''' Indicates the bundle status of the arrays of the specified input. If the array 
	''' varies in any way, it returns an empty config.
	''' </summary>
	''' <param name="rxNum">Ordinal value of channel to fetch config of.</param>
	Default Public Property RxBundle(ByVal rxNum As Integer) As Integer
		Get
			' Only inputs 1 and 2 are served. Other numbers, an empty array or disagreeing devices
			' read as 0.
			If rxNum > 0 And rxNum < 3 AndAlso _
					Me._Objects.Count > 0 Then
				Dim commBundle As Integer = CType(Me._Objects(0), IAmp).RxBundles.BundleNum(rxNum)
				For curObject As Integer = 1 To Me._Objects.Count - 1
					If commBundle <> CType(Me._Objects(curObject), IAmp).RxBundles.BundleNum(rxNum) Then Return 0
				Next
				Return commBundle
			Else
				Return 0
			End If
		End Get
		Set(ByVal value As Integer)
			If rxNum > 0 And rxNum < 3 AndAlso _
					Me._Objects.Count > 0 Then
				For curObject As Integer = 0 To Me._Objects.Count - 1
					CType(Me._Objects(curObject), IAmp).RxBundles.BundleNum(rxNum) = value
					' Each device writes all its bundle values right after the change, so the
					' array is updated at once.
					CType(Me._Objects(curObject), IAmp).RxBundles.WriteAllValues()
				Next
			End If
		End Set
	End Property

	''' <summary>
	''' Indicates the CalriLix bundle-channel connection config for the specified CN 
	''' input. If the array varies in any way, it returns an empty config.
	''' </summary>
	''' <param name="IONum">Ordinal value of CalriLix channel to fetch config of.</param>
	Public Property CNIOConnection(ByVal IONum As Integer) As Integer()
		Get
			If IONum > 0 And IONum < 3 AndAlso _
					Me._Objects.Count > 0 AndAlso CType(Me._Objects(0), IAmp).RxBundles.IOAssignments(IONum).Count > 0 Then
				' The result is {transceiver, channel} of the first assignment for the input. It
				' is Nothing when any device has none or differs.
				Dim channelConfig As Integer() = {CType(Me._Objects(0), IAmp).RxBundles.IOAssignments(IONum)(0).Transceiver, _
												  CType(Me._Objects(0), IAmp).RxBundles.IOAssignments(IONum)(0).Channel}
				For curObject As Integer = 1 To Me._Objects.Count - 1
					If CType(Me._Objects(curObject), IAmp).RxBundles.IOAssignments(IONum).Count = 0 Then Return Nothing
					If channelConfig(0) <> CType(Me._Objects(curObject), IAmp).RxBundles.IOAssignments(IONum)(0).Transceiver Or _
							channelConfig(1) <> CType(Me._Objects(curObject), IAmp).RxBundles.IOAssignments(IONum)(0).Channel Then Return Nothing
				Next
				Return channelConfig
			Else
				Return Nothing
			End If
		End Get
		Set(ByVal value As Integer())
			' Writes need input 1 or 2 and a value of at least two items. Otherwise nothing
			' changes.
			If IONum > 0 And IONum < 3 And Not value Is Nothing AndAlso _
					(Me._Objects.Count > 0 And value.Count > 1) Then
				For curIndex As Integer = 0 To Me._Objects.Count - 1
					CType(Me._Objects(curIndex), IAmp).RxBundles.SetIOAssignment(IONum, value(0), value(1))
				Next
			End If
		End Set
	End Property

	''' <summary>
	''' Copies the first preset from the first device in the array to the other boxes.
	''' </summary>
	Public Sub CopyPreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
		'--Check if we have any devices in the array.
		If Not Me.HasVirtual() And _
			Me._Objects.Count > 0 Then
			' Steering is on for the whole copy and off again at the end. Nothing runs when the
			' array has a virtual member or no members.
			Me.Steering = True

			Dim bwWorker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

			Dim preloadedDSPData As New Queue(Of Byte())
			Dim workingArray As CICArray = Nothing

			'--Acquire the origin preset from the first device.
			Dim originPreset As Byte = CType(e.Argument(0), Byte)

			' An origin above 10 is copied a second time to the slot ten higher, so 12 gives 12
			' and 22. An origin of 10 or below gives only itself.
			Dim presetArray As New List(Of Byte)
			presetArray.Add(originPreset)
			If originPreset > 10 Then presetArray.Add(CByte(originPreset + 10))

			'--Grab the iconyx array structure...
			workingArray = CType(e.Argument(1), CICArray)
			Dim mismatch As Integer = 0
			Dim errorStr As String = ""
			For Each curPreset As Byte In presetArray
				Dim Verified As Boolean = True
				' The check reads block 0 of the origin preset from this array. A result that is
				' all 255 or all 0 is reported as having no DSP data, and nothing is written on
				' that pass. A mixed array also returns all 0.
				Dim myDSPData As Byte() = Me.PresetDSPData(originPreset, 0)
				If myDSPData Is Nothing Then
					If Not Me.ICType.StartsWith("ICL") Then
						' ICL arrays report the preset number ten higher than the stored index.
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress(100, "No DSP data in Preset " & originPreset.ToString)
					Else
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress(100, "No DSP data in Preset " & (originPreset + 10).ToString)
					End If
					Me.Wait(2000)

				ElseIf myDSPData.All(Function(curByte As Byte) curByte = 255) Or myDSPData.All(Function(curByte As Byte) curByte = 0) Then
					If Not Me.ICType.StartsWith("ICL") Then
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress(100, "No DSP data in Preset " & originPreset.ToString)
					Else
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress(100, "No DSP data in Preset " & (originPreset + 10).ToString)
					End If
					Me.Wait(2000)
				Else
					If Not Me.ICType.StartsWith("ICL") Then
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress(0, "Copying DSP data in Preset " & originPreset.ToString)
					Else
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress(0, "Copying DSP data in Preset " & (originPreset + 10).ToString)
					End If

					'--Collect current state of DSP.

					Dim FPData As Byte() = CType(workingArray.FetchHardwareStatus(0), Byte())
					' Front-panel status of the target array's first device is captured before
					' anything changes, so it can be restored after the write. Mute is bit 7 of
					' byte 17. Gain is byte 3 in half steps around 200, so 180 gives -10.0. Each
					' delay is a big-endian byte pair: right in bytes 8-9, left in 10-11, so 0x01,
					' 0x20 gives 288.
					Dim arrayMuteState As Boolean = (FPData(17) And &H80) >> 7
					Dim arrayGain As Double = 0.5 * (FPData(3) - 200)
					Dim arrayDelayRightVal As UInt16 = CUShort(0)
					arrayDelayRightVal += FPData(8)
					arrayDelayRightVal = arrayDelayRightVal << 8
					arrayDelayRightVal += FPData(9)

					Dim arrayDelayLeftVal As UInt16 = CUShort(0)
					arrayDelayLeftVal += FPData(10)
					arrayDelayLeftVal = arrayDelayLeftVal << 8
					arrayDelayLeftVal += FPData(11)

					' Delay values are scaled by the sample rate over 1000, so a value of 2 at
					' 48000 gives 96. A mixed array reports 0 for either the delay or the rate,
					' and the result is then 0.
					Dim delayRightVal As UInt16 = CUShort(Me.DelayChipRightVal * (Me.SampleRate / 1000))
					Dim delayLeftVal As UInt16 = CUShort(Me.DelayChipLeftVal * (Me.SampleRate / 1000))

					' The target first takes this array's gain and inversion, then its sector is
					' erased. The captured gain, mute and delay are sent back only after all five
					' blocks are written, so these steps must keep this order.
					workingArray.SendVolume(CInt(Me.Gain), Me._GainInv)
					workingArray.SendDelay(delayLeftVal, delayRightVal)

					'--Erase the DSP sector of the stale data.
					workingArray.EraseDSPSector(curPreset)

					' Each preset holds five DSP blocks, addresses 0 to 4. Every block is read
					' back after writing, and progress moves up 20 per block, from 20 to 100.
					For curMemBlock As Integer = 0 To 4
						Dim address As Byte = Convert.ToByte(curMemBlock)

						'--Write the data to the PC's internal structure.
						Dim dataToWrite As Byte() = Nothing
						Dim dataWritten As Byte() = Nothing
						dataToWrite = Me.PresetDSPData(curPreset, address)
						workingArray.WriteDSPDataBlock(curPreset, address, dataToWrite)

						'--Verify that the data matches our internal structures.
						dataWritten = workingArray.PresetDSPData(curPreset, address)
						If Not dataToWrite.SequenceEqual(dataWritten) Then Verified = False

						'--Update progress bar.
						If bwWorker IsNot Nothing Then bwWorker.ReportProgress((address + 1) * 20)
					Next

					'--Unmute array.
					workingArray.SendVolume(CInt(arrayGain), arrayMuteState)

					'--Reset delay.
					workingArray.SendDelay(arrayDelayLeftVal, arrayDelayRightVal)

					Me.Wait(250)
				End If

				' An unverified pass ends the copy with an error box (the list holds at most two
				' passes). A verified pass resets the count.
				If Verified = False Then
					mismatch += 1
				Else
					mismatch = 0
				End If

				If mismatch > 0 Then
					errorStr = "Error writing to array."
					Exit For
				End If
			Next

			If Not errorStr.Equals("") Then
				MsgBox(errorStr, CType(MsgBoxStyle.MsgBoxSetForeground, MsgBoxStyle), "DALROTO")
			End If

			Me.Steering = False
		End If
	End Sub

	Private Sub SendVolume(ByVal gainVal As Integer, ByVal inverted As Boolean)
		For Each curObj In Me._Objects
			Dim myAmp As IAmp = CType(curObj, IAmp)

			' Devices with an empty address are skipped.
			If myAmp.MACAddress(0) <> "" Then
				For x As Byte = 0 To CType(CType(myAmp, IIconyx).Drivers / 8 - 1, Byte)
					myAmp.CommController.IconyxComm.SendVolume(myAmp.MACAddress(0), x, gainVal, inverted)
				Next
			End If
		Next
	End Sub

	Private Sub SendDelay(ByVal delayLeft As UShort, ByVal delayRight As UShort)
		For Each curObj In Me._Objects
			Dim myAmp As IAmp = CType(curObj, IAmp)

			If myAmp.MACAddress(0) <> "" Then
				For x As Byte = 0 To CType(CType(myAmp, IIconyx).Drivers / 8 - 1, Byte)
					myAmp.CommController.IconyxComm.SendDelay(myAmp.MACAddress(0), x, delayLeft, delayRight)
				Next
			End If
		Next
	End Sub

	''' <summary>
	''' Procedure to write to all devices a set of data for a corresponding 
	''' preset number and DSP address region.
	''' </summary>
	''' <param name="curPreset">Preset to write data to.</param>
	''' <param name="dspAdd">Block of data to write to.</param>
	''' <param name="data">Byte array of data to write to the memory block 
	''' specified.</param>
	Protected Sub WriteDSPDataBlock(ByVal curPreset As Byte, ByVal dspAdd As Byte, ByVal data As Byte())
		For Each curObject In Me._Objects
			Dim myAmp As IAmp = CType(curObject, IAmp)
			Dim myIconyx As IIconyx = CType(myAmp, IIconyx)

			For x As Byte = 0 To CType(myIconyx.Drivers / 8 - 1, Byte)
				myAmp.CommController.IconyxComm.WriteDSPDataBlock(myAmp.MACAddress(0), x, curPreset, dspAdd, data)
			Next
		Next
	End Sub

	''' <summary>
	''' Encodes the array's BeamWare 1 placement, audience area and comment data 
	''' into a 128-byte block so that it is not lost between app restarts.
	''' </summary>
	''' <remarks>Only performed in compatibility mode.</remarks>
	Public Function EncodeBW1ExtraData() As Byte()
		'--While this could be cleaned up with the inclusion of more 
		'--functions/subs in the class, I don't want to be forced to test 
		'--all the other interfaces over again because I made a change here.

		'--Start with the list that's going to be returned as a byte array.
		Dim localDataList As New List(Of Byte)
		'--First insert AA data.
		Dim audienceAreaCount As Byte = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.AudienceAreas.Count", 1), Byte)
		' Layout written here: the count at byte 0, then 16 bytes per area from byte 1 (P1 X, P1
		' Y, P2 X, P2 Y), 255 padding to 49 bytes, Y, Z and tilt floats at 49, 53 and 57, the
		' comment from 61, and padding to 128.
		localDataList.Add(audienceAreaCount)
		' The fixed offsets that follow hold only while the count is three or less (1 + 3 * 16 =
		' 49).
		For curAA As Integer = 0 To audienceAreaCount - 1
			Dim curP1X As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & curAA.ToString & "].P1.X", 0), Single)
			Dim curP1Y As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & curAA.ToString & "].P1.Y", 0), Single)
			Dim curP2X As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & curAA.ToString & "].P2.X", 0), Single)
			Dim curP2Y As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.AudienceArea[" & curAA.ToString & "].P2.Y", 0), Single)
			localDataList.AddRange(BitConverter.GetBytes(curP1X))
			localDataList.AddRange(BitConverter.GetBytes(curP1Y))
			localDataList.AddRange(BitConverter.GetBytes(curP2X))
			localDataList.AddRange(BitConverter.GetBytes(curP2Y))
		Next
		'--Pad the AA data to byte 48.
		While localDataList.Count < 49
			localDataList.Add(CType(255, Byte))
		End While

		Dim distFromFloor As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Y", 1.23), Single)
		Dim distFromWall As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Z", 1.23), Single)
		Dim tiltAngle As Single = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.LineArrays[0].CradleAngle", 0.0), Single)

		localDataList.AddRange(BitConverter.GetBytes(distFromFloor))
		localDataList.AddRange(BitConverter.GetBytes(distFromWall))
		localDataList.AddRange(BitConverter.GetBytes(tiltAngle))

		'--Pad data to byte 61.
		While localDataList.Count < 61
			localDataList.Add(CType(255, Byte))
		End While

		Dim commStr As String = CType(Me.RHArray.BeamWare1Properties.getValue("Szene.ProjectComment", ""), String)
		' The comment is cut to 63 characters before UTF-8 encoding. Characters outside ASCII take
		' more than one byte each.
		If commStr.Length > 63 Then commStr = commStr.Substring(0, 63)

		'--Add comment.
		Dim asciiEncoder As New System.Text.UTF8Encoding()
		While asciiEncoder.GetByteCount(commStr) > 63
			commStr = commStr.Substring(0, commStr.Length - 1)
		End While
		localDataList.AddRange(asciiEncoder.GetBytes(commStr))

		'--Pad out the rest of this block to byte 128.
		While localDataList.Count < 128
			localDataList.Add(CType(255, Byte))
		End While

		'--Assume that we don't have to worry about any crossovers.

		EncodeBW1ExtraData = localDataList.ToArray
	End Function

	Private Function FetchHardwareStatus(ByVal device As UInteger) As Object
		' The device index must be in range and the device must have an address. Otherwise a
		' single Byte is returned rather than a buffer.
		If CUInt(device) >= 0 And CUInt(device) < Me._Objects.Count AndAlso CType(Me._Objects(CInt(device)), IAmp).MACAddress(0) <> "" Then
			Return CType(Me._Objects(CInt(device)), IAmp).CommController.IconyxComm.FetchHardwareStatus(CType(Me._Objects(CInt(device)), IAmp).MACAddress(0), 0)
		End If
		Return New Byte
	End Function

	''' <summary>
	''' Returns the delay chip's left value as detailed in the boxes hardware cofig. 
	''' If the array varies in any way, the method will return a value of 0.
	''' </summary>
	Public Property DelayChipLeftVal() As UShort
		Get
			Dim commVal As UShort = CUShort(0)
			' 0 for an empty or mixed array. The loop also compares device 0 with itself.
			If Me._Objects.Count > 0 Then
				commVal = CType(Me._Objects(0), IAmp).DelayChipLeftVal
				For x As Integer = 0 To Me._Objects.Count - 1
					If commVal <> CType(Me._Objects(x), IAmp).DelayChipLeftVal Then Return CUShort(0)
				Next
			End If
			Return commVal
		End Get
		Set(ByVal value As UShort)
			For Each curObj In Me._Objects
				Dim myAmp As IAmp = CType(curObj, IAmp)
				myAmp.DelayChipLeftVal = value
			Next
		End Set
	End Property

	''' <summary>
	''' Returns the delay chip's right value as detailed in the boxes hardware cofig. 
	''' If the array varies in any way, the method will return a value of 0.
	''' </summary>
	Public Property DelayChipRightVal() As UShort
		Get
			Dim commVal As UShort = CUShort(0)
			If Me._Objects.Count > 0 Then
				commVal = CType(Me._Objects(0), IAmp).DelayChipRightVal
				For x As Integer = 0 To Me._Objects.Count - 1
					If commVal <> CType(Me._Objects(x), IAmp).DelayChipRightVal Then Return CUShort(0)
				Next
			End If
			Return commVal
		End Get
		Set(ByVal value As UShort)
			For Each curObj In Me._Objects
				Dim myAmp As IAmp = CType(curObj, IAmp)
				myAmp.DelayChipRightVal = value
			Next
		End Set
	End Property

	''' <summary>
	''' Given an XMLWriter, the presets array will output the requested data to file.
	''' </summary>
	''' <param name="outfile">XMlWriter object to output to.</param>
	''' <param name="presets">Array of fully populated presetdata.</param>
	Public Sub ExportPresets(ByRef outfile As Xml.XmlWriter, ByVal presets As IIconyx.PresetData())
		Steering = True

		' Output is one <presets> element with model, drivers and dsp attributes. It holds one
		' <preset> per item, each with <location> followed by hwdata1..n and dspdata1..n in
		' BinHex.
		outfile.WriteStartDocument()
		outfile.WriteStartElement("presets")
		outfile.WriteAttributeString("model", ICType)
		outfile.WriteAttributeString("drivers", Drivers.ToString)
		' The dsp attribute is characters 1 to 4 of the DSP version, so "v1.23" gives "1.23" and
		' the mixed-array "v0" gives "0".
		outfile.WriteAttributeString("dsp", Mid(DSPVersion, 2, 4))
		For Each curPreset As IIconyx.PresetData In presets
			outfile.WriteStartElement("preset")
			outfile.WriteElementString("location", curPreset.MemoryLocation.ToString)
			Dim x As Integer = 0
			For x = 0 To curPreset.FIRMetaData.Count - 1
				outfile.WriteStartElement("hwdata" & (x + 1).ToString)
				outfile.WriteBinHex(curPreset.FIRMetaData(x), 0, curPreset.FIRMetaData(x).Length)
				outfile.WriteEndElement()
			Next
			Dim y As Integer = 0
			For y = 0 To curPreset.DSPData.Count - 1
				outfile.WriteStartElement("dspdata" & (y + 1).ToString)
				outfile.WriteBinHex(curPreset.DSPData(y), 0, curPreset.DSPData(y).Length)
				outfile.WriteEndElement()
			Next
			outfile.WriteEndElement()
		Next
		outfile.WriteEndElement()
		outfile.WriteEndDocument()
		Steering = False
	End Sub

	Public Sub ReadModel()
		For Each myAmp As IAmp In Me._Objects
			myAmp.ReadModel()
		Next
	End Sub

	''' <summary>
	''' Directs all appropriate devices in the array to erase all saved data (for 
	''' hardware-blink) for the specified column.
	''' </summary>
	''' <remarks>This is only to be run after we are sure no one is actively in 
	''' the iconyx. UI.</remarks>
	Public Sub EraseSavedData(ByVal column As Byte)
		For Each curObj In Me._Objects
			Dim myAmp As IIconyx = CType(curObj, IIconyx)
			myAmp.EraseSavedData(column)
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn on their front panel LEDs.
	''' </summary>
	Public Sub StartLEDs()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StartLEDs()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn off their front panel LEDs.
	''' </summary>
	Public Sub StopLEDs()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StopLEDs()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn on their front panel limiter 
	''' display enable flags.
	''' </summary>
	Public Sub StartLimiters()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StartLimiters()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn off their front panel limiter 
	''' display enable flags.
	''' </summary>
	Public Sub StopLimiters()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StopLimiters()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn on their front panel meter 
	''' display enable flags.
	''' </summary>
	Public Sub StartMeters()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StartMeters()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn off their front panel meter 
	''' display enable flags.
	''' </summary>
	Public Sub StopMeters()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StopMeters()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn on their front panel compressor 
	''' enable flags.
	''' </summary>
	Public Sub StartCompressor()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StartCompressor()
		Next
	End Sub

	''' <summary>
	''' Tells all the devices in the group to turn off their front panel compressor 
	''' enable flags.
	''' </summary>
	Public Sub StopCompressor()
		For x As Integer = 0 To Me.ObjectCount - 1
			CType(Me.Item(x), IAmp).StopCompressor()
		Next
	End Sub

	''' <summary>
	''' Returns the maximum blown drivers on the array.
	''' </summary>
	''' <value>Integer.</value>
	''' <remarks>If this value differs between devices then a zero is returned through this 
	''' property.</remarks>
	Public Property MaxBlown() As Integer
		Get
			' 0 when the array is empty or devices disagree.
			If Me._Objects.Count > 0 Then
				Dim commVal As Integer = CType(Me._Objects.Item(0), CIconyx).MaxBlown
				For Each curBox As CIconyx In Me._Objects
					If commVal <> curBox.MaxBlown Then Return 0
				Next
				Return commVal
			Else
				Return 0
			End If
		End Get
		Set(ByVal value As Integer)
			For Each curBox As CIconyx In Me._Objects
				curBox.MaxBlown = value
			Next
		End Set
	End Property

	''' <summary>
	''' Sets the array's devices in the order by which they physically stack in the array
	''' for minimum delay.
	''' </summary>
	Public Sub SortArray()
		BubbleSort()
	End Sub

	''' <summary>
	''' Sorts by PosInArray from each device's file hardware data, highest first. An out-of-order
	''' device is removed and reinserted one place later. Passes repeat until no neighbouring pair
	''' is out of order. Equal positions count as in order, so ties end the loop.
	''' </summary>
	Private Sub BubbleSort()
		For x As Integer = 0 To Me.ObjectCount - 2
			If Not ArrayPositionInOrder(x) Then
				Dim curAmp As IAdjustable = Me._Objects(x)
				' Removing and inserting both rerun CheckType, which clears the lobes and
				' BeamWare1 properties, so sorting discards them.
				DelFromGroup(curAmp)
				Insert(x + 1, curAmp)
			End If
		Next

		If Not ArrayInOrder() Then BubbleSort()
	End Sub

	Private Function ArrayInOrder() As Boolean
		For x As Integer = 0 To Me.ObjectCount - 2
			If Not ArrayPositionInOrder(x) Then Return False
		Next

		Return True
	End Function

	Private Function ArrayPositionInOrder(ByVal position As Integer) As Boolean
		If position >= 0 And position <= Me.ObjectCount - 2 Then
			Dim curData1 As New RHColumnData(CType(Me._Objects(position), IIconyx).HardwareDataFromFile)
			Dim curData2 As New RHColumnData(CType(Me._Objects(position + 1), IIconyx).HardwareDataFromFile)
			' In order means descending positions, matching PresetOrderOK, which expects device i
			' at Count - i.
			Return curData2.PosInArray <= curData1.PosInArray
		End If
		Return True
	End Function
End Class
