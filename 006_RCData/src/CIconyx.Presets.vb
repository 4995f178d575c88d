Imports System.Threading

''' <summary>
''' The rest of CIconyx: the column lock, the preset cache read from the columns, the column count
''' and DIP order, and the serial poll that reads the hardware status.
''' </summary>
Partial Public Class CIconyx

    ''' <summary>
    ''' Set free while no hardware-status poll runs; FetchHardwareStatus waits on it.
    ''' </summary>
    Public AutoResetEvent As AutoResetEvent
    ''' <summary>
    ''' The signal-present bit of column 0's last status; the supply-voltage flags are only taken
    ''' while it is set.
    ''' </summary>
    Private sigPres As Boolean
    Private _PresetLoaded As Boolean
    Private _dipOrderOK As Boolean = True

    ''' <summary>
    ''' Takes the lock that keeps one conversation with the columns at a time.
    ''' </summary>
    Protected Sub WaitOne()
        Sema.WaitOne()
    End Sub

    Protected Sub Release()
        Sema.Release()
    End Sub

    Public Property PresetLoaded() As Boolean Implements IIconyx.PresetLoaded
        Get
            Return _PresetLoaded
        End Get
        Set(ByVal value As Boolean)
            _PresetLoaded = value
        End Set
    End Property

    Public ReadOnly Property PresenceAES1() As CPresence Implements IIconyx.PresenceAES1
        Get
            Return _PresenceAES1
        End Get
    End Property

    Public ReadOnly Property PresenceAES2() As CPresence Implements IIconyx.PresenceAES2
        Get
            Return _PresenceAES2
        End Get
    End Property

    ''' <summary>
    ''' One row per stored preset: number, comment, lobes, and "Y"/"N" for DSP data.
    ''' </summary>
    Public ReadOnly Property PresetsMetadata() As List(Of String()) Implements IIconyx.PresetsMetadata
        Get
            Return _presetsMetadata
        End Get
    End Property

    Public ReadOnly Property PresetsRawMetadata() As List(Of IIconyx.PresetData) Implements IIconyx.PresetsRawMetadata
        Get
            Return _presetsRawMetadata
        End Get
    End Property

    ''' <summary>
    ''' One 256-byte block (0 to 4) of a preset's DSP data: read from the column while the unit is
    ''' online, from the preset cache otherwise. Nothing when there is none.
    ''' </summary>
    Public Function PresetDSPData(ByVal columnNum As Byte, ByVal presetNum As Byte, ByVal blockNum As Byte) As Byte() Implements IIconyx.PresetDSPData
        Dim data() As Byte = Nothing
        If Alive And MACAddress(0) <> "" And Not _CommController Is Nothing Then
            WaitOne()
            Try
                If Not _CommController.IconyxComm.ReadDSPPresetData(MACAddress(0), columnNum, presetNum, blockNum, data, True) Then data = Nothing
            Finally
                Release()
            End Try
            Return data
        End If
        For Each preset As IIconyx.PresetData In _presetsRawMetadata
            If preset.MemoryLocation = presetNum And preset.DSPData.Count > blockNum Then data = preset.DSPData(blockNum)
        Next
        Return data
    End Function

    ''' <summary>
    ''' Reads, for each preset number, column 0's hardware, extra and front-panel data and its five
    ''' DSP blocks. The column's ADC pauses once for the whole read, as the readers' flags allow
    ''' (each reader's own pause costs about half a second), and each is read once: an empty slot
    ''' reads all FF however often it is read.
    ''' </summary>
    Protected Function FetchPresetMetaData(ByVal presets As List(Of Byte)) As List(Of IIconyx.PresetData)
        Dim result As New List(Of IIconyx.PresetData)
        If _CommController Is Nothing Or MACAddress(0) = "" Or Not Alive Then Return result
        Dim com As IconyxCommunication.IconyxCom = _CommController.IconyxComm
        ' The hardware pages are 256 bytes from micro v4.00 on; the front-panel page from v2.50.
        Dim micro As Double = 0
        If _MicroCversion(0) IsNot Nothing AndAlso _MicroCversion(0).Length >= 5 Then micro = Utils.ParseDouble(_MicroCversion(0).Substring(1, 4))
        WaitOne()
        Try
            com.DisableADC(MACAddress(0), 0)
            Wait(150)
            For Each presetNum As Byte In presets
                Dim preset As New IIconyx.PresetData
                preset.MemoryLocation = presetNum
                preset.FIRMetaData = New List(Of Byte())
                preset.DSPData = New List(Of Byte())
                Dim data() As Byte = Nothing
                com.ReadHardwareData(MACAddress(0), 0, presetNum, micro >= 4.0, data, False)
                preset.FIRMetaData.Add(data)
                com.ReadHardwareExtraData(MACAddress(0), 0, presetNum, micro >= 4.0, data, False)
                preset.FIRMetaData.Add(data)
                If micro > 2.49 Then com.ReadHardwareFPData(MACAddress(0), 0, presetNum, data, False) Else data = Enumerable.Repeat(CByte(255), 256).ToArray
                preset.FIRMetaData.Add(data)
                For block As Byte = 0 To 4
                    If Not com.ReadDSPPresetData(MACAddress(0), 0, presetNum, block, data, False) Then Exit For
                    preset.DSPData.Add(data)
                Next
                result.Add(preset)
            Next
        Finally
            com.EnableADC(MACAddress(0), 0)
            Release()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Reads the user presets of this unit into the cache (when ReadFromDevice is set or nothing is
    ''' cached yet) and rebuilds the rows of PresetsMetadata.
    ''' </summary>
    Public Sub RefreshPresetsRawMetaData(Optional ByVal ReadFromDevice As Boolean = False) Implements IIconyx.RefreshPresetsRawMetaData
        If ReadFromDevice Or _presetsRawMetadata.Count = 0 Then
            Dim first As Byte = 0
            If AmpModel.Contains("ICL") Then
                Select Case Drivers
                    Case 16 : first = 10
                    Case 24 : first = 30
                End Select
            End If
            Dim presets As New List(Of Byte)
            For p As Integer = first To first + 9
                presets.Add(CByte(p))
            Next
            Dim fetched As List(Of IIconyx.PresetData) = FetchPresetMetaData(presets)
            If fetched.Count > 0 Then
                _presetsRawMetadata.Clear()
                _presetsRawMetadata.AddRange(fetched)
            End If
        End If
        RefreshPresetsMetadata()
    End Sub

    Public Sub RefreshPresetsMetadata() Implements IIconyx.RefreshPresetsMetadata
        _presetsMetadata.Clear()
        _presetsMetadata.AddRange(CICArray.PresetRows(_presetsRawMetadata, AmpModel, Drivers, RHArray.ArrayTypeStr))
        _presetMetaDataCollected = True
        RaiseEvent PresetsMetaDataReady()
    End Sub

    ''' <summary>
    ''' Counts the columns behind this unit's bridge; each carries eight drivers, and the array
    ''' type follows (ReadModel's ICLive8 with two columns is ICLive16), so beams reach each column.
    ''' </summary>
    Public Sub FindSlaves() Implements IIconyx.FindSlaves
        If _CommController Is Nothing Or MACAddress(0) = "" Then Exit Sub
        Dim columns As Integer = TotalColumns()
        If columns * 8 <> Drivers Then Drivers = columns * 8
        Dim ofColumns As BeamWare2.Objects.RHArrayType
        If [Enum].TryParse(RHArray.ArrayType.ToString.Replace("8", Drivers.ToString), ofColumns) Then RHArray.ArrayType = ofColumns
    End Sub

    ''' <summary>
    ''' Puts the columns in array order: DIPOrder(position - 1) is the column whose hardware data
    ''' names that position. The order is OK when every position is taken once.
    ''' </summary>
    Protected Sub BuildDIPOrder()
        Dim columns As Integer = CInt(Drivers / 8)
        Dim order(Math.Max(columns, _dipOrder.Length) - 1) As Byte
        Dim taken(columns - 1) As Boolean
        _dipOrderOK = True
        For column As Integer = 0 To columns - 1
            Dim hw() As Byte = HardwareData(CByte(column))
            Dim pos As Integer = 0
            If Not hw Is Nothing Then pos = New BeamWare2.Communication.RHColumnData(hw).PosInArray
            If pos < 1 Or pos > columns OrElse taken(pos - 1) Then
                _dipOrderOK = False
                order(column) = CByte(column)
            Else
                taken(pos - 1) = True
                order(pos - 1) = CByte(column)
            End If
        Next
        If _dipOrderOK Then _dipOrder = order
    End Sub

    ''' <summary>
    ''' Writes steering to a preset slot of the columns; e.Argument is (preset, columns[, ignoreName
    '''[, overrideFilterGain]]), as RHCommunicationBase.WritePreset takes it. Returns its summary.
    ''' </summary>
    Public Function WritePreset(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) As String Implements IIconyx.WritePreset
        If Not _CommController Is Nothing Then
            WaitOne()
            Try
                DirectCast(_com, BeamWare2.Communication.RHCommunicationBase).WritePreset(sender, e)
            Finally
                Release()
            End Try
        End If
        Return CStr(e.Result)
    End Function

    Public Function DIPOrderOK() As Boolean Implements IIconyx.DIPOrderOK
        Return _dipOrderOK
    End Function

    ''' <summary>
    ''' The column's reset counters, as its status block lists them.
    ''' </summary>
    Public Function FetchResetCounters(ByVal column As Integer) As Byte()
        WaitOne()
        Try
            Return _CommController.IconyxComm.FetchResetCounters(MACAddress(0), CByte(column))
        Finally
            Release()
        End Try
    End Function

    ''' <summary>
    ''' The serial poll of an Iconyx reads each column's hardware status.
    ''' </summary>
    Public Overrides Sub CheckSerial()
        FetchHardwareStatus()
    End Sub
End Class
