Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Threading
Imports IconyxCommunication

''' <summary>
''' The one door from the device model to the network: device discovery, SNMP reads and queued
''' SNMP writes, a serial link per device MAC, DSP firmware transfers and saves, and the Iconyx
''' column protocol. IP addresses are accepted as String or as IPAddress.
''' </summary>
Public Class CommController
    Implements IDisposable

    ''' <summary>
    ''' Bytes that arrived on the serial link of the device with this MAC, in arrival order.
    ''' </summary>
    Public Event SerialDataReceived(ByVal MAC As String, ByVal Data() As Byte)

    Private Shared ReadOnly PartNames() As String = {"s01", "s02", "s03", "s12", "s13", "s14", "s15", "s16", "s17", "s18", "s19"}
    ''' <summary>
    ''' Where each part sits in a firmware image file; the backup banks s14/s15 and s18/s19 are
    ''' sent blank, so the banks s12/s13 and s16/s17 hold the new code.
    ''' </summary>
    Private Shared ReadOnly PartOffsets() As Integer = {&H0, &H4000, &H6000, &H80000, &HA0000, -1, -1, &HC0000, &HE0000, -1, -1}
    Private Const FlashWriteOID As String = "1.3.6.1.4.1.2680.1.1.2.8.0"

    Private _PassManager As New CalriLix.PASSBridge.Manager
    Private _DiscoManager As New CalriLix.PACNDisco.Manager
    Private _PollerManager As New CalriLix.PAPoller2.Manager
    Private _DiscoAdapter As CalriLix.PACNDisco.Adapter
    Private _SerialAdapter As CalriLix.PASSBridge.Adapter
    Private _IconyxComm As IconyxCom
    Private _AdapterID As Integer

    Private _HandleIP As Boolean
    Private _IPStart, _IPEnd As String
    Private _SNMPTimeout As Integer = 3000
    Private _SNMPRetries As Integer = 3

    Private ReadOnly _Serials As New Dictionary(Of String, CalriLix.PASSBridge.Serial)
    Private _SerialThread As Thread

    Private ReadOnly _SetQueue As New Queue(Of KeyValuePair(Of String, Object()()))
    ''' <summary>
    ''' The address of the write being sent; Nothing while none is.
    ''' </summary>
    Private _SetAddress As String
    Private _SetThread As Thread
    Private _Disposed As Boolean

    Private _FirmwareFolder As String = ""
    Private _FirmwareIP As String
    Private ReadOnly _PartSizes As New Dictionary(Of String, Integer)
    Private _JobProgress As New FirmwareJobProgress(2, 0, "No firmware job started.")
    Private ReadOnly _SaveProgress As New Dictionary(Of String, FirmwareJobProgress)

#Region "Start up"
    Public Sub StartComm()
        _PollerManager.start()
    End Sub

    Public Sub StopComm()
        _PollerManager.stop()
    End Sub

    ''' <summary>
    ''' Selects the discovery adapter. With HandleIP, devices found without an address get the
    ''' next free one from IPStart to IPEnd. False when there is no adapter with that index.
    ''' </summary>
    Public Function InitDisco(ByVal Adapter As Integer, ByVal HandleIP As Boolean, ByVal IPStart As String, ByVal IPEnd As String) As Boolean
        Dim names() As String = GetDiscoAdapterNames()
        If Adapter < 0 Or Adapter >= names.Length Then Return False
        _DiscoAdapter = _DiscoManager.adapter_get(names(Adapter))
        If _DiscoAdapter Is Nothing Then Return False
        _AdapterID = Adapter
        _HandleIP = HandleIP
        _IPStart = IPStart
        _IPEnd = IPEnd
        Return True
    End Function

    Public Sub InitSerial(ByVal Adapter As Integer)
        Dim names As CalriLix.PASSBridge.StringVector = _PassManager.adapters
        If Adapter >= 0 And Adapter < names.length Then _SerialAdapter = _PassManager.adapter_get(names.at(Adapter))
    End Sub

    Public Sub InitIconyxComm(ByVal Adapter As Integer)
        _IconyxComm = New IconyxCom(_PassManager, _DiscoManager, _PollerManager, Adapter, False)
    End Sub

    ''' <summary>
    ''' Timeout (ms) and retries apply to every SNMP request; the poll period and thread count are
    ''' the callers' own.
    ''' </summary>
    Public Sub InitWatchPoller(ByVal Timeout As Integer, ByVal Retries As Integer, ByVal PollPeriod As Integer, ByVal Threads As Integer)
        _SNMPTimeout = Timeout
        _SNMPRetries = Retries
        _PollerManager.timeout = Timeout
    End Sub

    Public Sub InitFirmwareUpdater(ByVal Folder As String)
        _FirmwareFolder = Folder
    End Sub

    Public ReadOnly Property IconyxComm() As IconyxCom
        Get
            Return _IconyxComm
        End Get
    End Property
#End Region

#Region "Adapters"
    Public Function GetDiscoAdapterNames() As String()
        Dim names As CalriLix.PACNDisco.StringVector = _DiscoManager.adapters
        Dim result(names.length - 1) As String
        For i As Integer = 0 To names.length - 1
            result(i) = names.at(i)
        Next
        Return result
    End Function

    Public ReadOnly Property AdapterID() As Integer
        Get
            Return _AdapterID
        End Get
    End Property

    ''' <summary>
    ''' The address of the adapter with this index, "0.0.0.0" when there is none.
    ''' </summary>
    Public Function GetAdapterIP(ByVal Adapter As Integer) As String
        Dim names() As String = GetDiscoAdapterNames()
        If Adapter < 0 Or Adapter >= names.Length Then Return "0.0.0.0"
        Dim theAdapter As CalriLix.PACNDisco.Adapter = _DiscoManager.adapter_get(names(Adapter))
        If theAdapter Is Nothing OrElse String.IsNullOrEmpty(theAdapter.ip) Then Return "0.0.0.0"
        Return theAdapter.ip
    End Function

    Public Function GetNicIP(ByVal Adapter As Integer) As String
        Return GetAdapterIP(Adapter)
    End Function

    ''' <summary>
    ''' True when the start and end of the hand-out range lie in the adapter's subnet.
    ''' </summary>
    Public Function CheckIPHandoutRange(ByVal NicName As String, ByVal AdapterIP() As String, ByVal RangeStart() As String, ByVal RangeEnd() As String) As Boolean
        Dim nic As IPAddress = Nothing
        If Not IPAddress.TryParse(String.Join(".", AdapterIP), nic) Then Return False
        Return SameSubnet(nic, String.Join(".", RangeStart)) And SameSubnet(nic, String.Join(".", RangeEnd))
    End Function

    ''' <summary>
    ''' True when the address is in the selected adapter's subnet and answers a ping.
    ''' </summary>
    Public Function IsIPReachable(ByVal IPParts() As String) As Boolean
        Dim nic As IPAddress = Nothing
        If Not IPAddress.TryParse(GetAdapterIP(_AdapterID), nic) OrElse Not SameSubnet(nic, String.Join(".", IPParts)) Then Return False
        Try
            Using p As New Ping
                Return p.Send(String.Join(".", IPParts), 500).Status = IPStatus.Success
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Shared Function SameSubnet(ByVal Nic As IPAddress, ByVal Other As String) As Boolean
        Dim address As IPAddress = Nothing
        If Not IPAddress.TryParse(Other, address) Then Return False
        Dim mask() As Byte = SubnetMask(Nic).GetAddressBytes
        Dim a() As Byte = Nic.GetAddressBytes, b() As Byte = address.GetAddressBytes
        For i As Integer = 0 To 3
            If (a(i) And mask(i)) <> (b(i) And mask(i)) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' The mask of the interface holding this address; 255.255.255.0 when none is found.
    ''' </summary>
    Private Shared Function SubnetMask(ByVal Nic As IPAddress) As IPAddress
        Try
            For Each ni As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
                For Each ua As UnicastIPAddressInformation In ni.GetIPProperties.UnicastAddresses
                    If ua.Address.Equals(Nic) AndAlso ua.IPv4Mask IsNot Nothing AndAlso Not ua.IPv4Mask.Equals(IPAddress.Any) Then Return ua.IPv4Mask
                Next
            Next
        Catch
        End Try
        Return IPAddress.Parse("255.255.255.0")
    End Function
#End Region

#Region "Devices"
    ''' <summary>
    ''' Every device the discovery lists on the selected adapter. Devices without an address get
    ''' one from the hand-out range first when HandleIP is on.
    ''' </summary>
    Public Function GetDevices() As List(Of CNDevice)
        Dim result As New List(Of CNDevice)
        If _DiscoAdapter Is Nothing Then Return result
        Dim d As CalriLix.PACNDisco.Device = _DiscoAdapter.device_first()
        While d.valid
            result.Add(New CNDevice(d.mac, d.ip))
            d = _DiscoAdapter.device_next(d)
        End While
        If _HandleIP Then
            For Each dev As CNDevice In result
                If dev.IP = "0.0.0.0" Or dev.IP = "" Then
                    Dim freeIP As String = NextFreeIP(result)
                    If freeIP Is Nothing Then Exit For
                    SetDeviceIP(dev.MAC, freeIP)
                    dev.IP = freeIP
                End If
            Next
        End If
        For Each dev As CNDevice In result
            dev.IPConflict = dev.IP <> "0.0.0.0" AndAlso result.Exists(Function(o) o IsNot dev AndAlso o.IP = dev.IP)
        Next
        Return result
    End Function

    Private Function NextFreeIP(ByVal Devices As List(Of CNDevice)) As String
        Dim first As IPAddress = Nothing, last As IPAddress = Nothing
        If Not IPAddress.TryParse(_IPStart, first) Or Not IPAddress.TryParse(_IPEnd, last) Then Return Nothing
        For n As Long = IPNumber(first) To IPNumber(last)
            Dim candidate As String = New IPAddress(BitConverter.GetBytes(CUInt(n)).Reverse.ToArray).ToString
            If Not Devices.Exists(Function(o) o.IP = candidate) Then Return candidate
        Next
        Return Nothing
    End Function

    Private Shared Function IPNumber(ByVal address As IPAddress) As Long
        Dim b() As Byte = address.GetAddressBytes
        Return (CLng(b(0)) << 24) Or (CLng(b(1)) << 16) Or (CLng(b(2)) << 8) Or b(3)
    End Function

    ''' <summary>
    ''' Milliseconds since the discovery last heard the device; Integer.MaxValue when unknown.
    ''' </summary>
    Public Function DeviceAge(ByVal MAC As String) As Integer
        If _DiscoAdapter Is Nothing OrElse String.IsNullOrEmpty(MAC) Then Return Integer.MaxValue
        Dim d As CalriLix.PACNDisco.Device = _DiscoAdapter.device_get(MAC)
        If Not d.valid Then Return Integer.MaxValue
        Return d.age * 1000
    End Function

    ''' <summary>
    ''' Online while the discovery has heard the device within Inventory.maxAge.
    ''' </summary>
    Public Function DeviceOnline(ByVal MAC As String) As Boolean
        Return DeviceAge(MAC) < Inventory.maxAge
    End Function

    ''' <summary>
    ''' The device's address, "" when the discovery does not know it.
    ''' </summary>
    Public Function GetDeviceIP(ByVal MAC As String) As String
        If _DiscoAdapter Is Nothing OrElse String.IsNullOrEmpty(MAC) Then Return ""
        Dim d As CalriLix.PACNDisco.Device = _DiscoAdapter.device_get(MAC)
        If Not d.valid Then Return ""
        Return d.ip
    End Function

    ''' <summary>
    ''' Has the discovery give the device a new address.
    ''' </summary>
    Public Sub SetDeviceIP(ByVal MAC As String, ByVal IP As Object)
        If _DiscoAdapter Is Nothing Then Exit Sub
        Try
            _DiscoAdapter.device_set_ip(MAC, IPText(IP))
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Drops the writes still queued for a device that went away, so they do not hold up others.
    ''' </summary>
    Public Sub EndDeviceWatch(ByVal IP As Object)
        Dim address As String = IPText(IP)
        SyncLock _SetQueue
            Dim kept As List(Of KeyValuePair(Of String, Object()())) = _SetQueue.Where(Function(job) job.Key <> address).ToList
            _SetQueue.Clear()
            kept.ForEach(Sub(job) _SetQueue.Enqueue(job))
            Monitor.PulseAll(_SetQueue)
        End SyncLock
    End Sub

    Private Shared Function IPText(ByVal IP As Object) As String
        If IP Is Nothing Then Return ""
        Return IP.ToString
    End Function
#End Region

#Region "SNMP"
    Private Function NewSnmp(ByVal IP As Object) As SnmpLibrary.Snmp
        Dim s As New SnmpLibrary.Snmp
        s.Agent = IPText(IP)
        s.Timeout = CUInt(Math.Max(_SNMPTimeout, 1))
        s.Retries = CUInt(Math.Max(_SNMPRetries, 0))
        Return s
    End Function

    ''' <summary>
    ''' A read of a device first waits for the writes queued to it, so it reads what they wrote.
    ''' </summary>
    Private Sub WaitForQueuedSets(ByVal IP As Object)
        Dim address As String = IPText(IP)
        SyncLock _SetQueue
            While Not _Disposed And (address.Equals(_SetAddress) Or _SetQueue.Any(Function(job) job.Key = address))
                Monitor.Wait(_SetQueue)
            End While
        End SyncLock
    End Sub

    Public Function GetSNMPInt(ByVal IP As Object, ByVal OID As String, ByRef Value As Integer) As Boolean
        Try
            WaitForQueuedSets(IP)
            Value = NewSnmp(IP).GetInteger(OID, False)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function GetSNMPString(ByVal IP As Object, ByVal OID As String, ByRef Value As String) As Boolean
        Try
            WaitForQueuedSets(IP)
            Value = NewSnmp(IP).GetString(OID, False)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function GetSNMPIP(ByVal IP As Object, ByVal OID As String, ByRef Value As String) As Boolean
        Try
            WaitForQueuedSets(IP)
            Value = NewSnmp(IP).GetIPAddress(OID, False)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the OIDs, at most 30 to a request. Each row of Values is {OID, value}, in the order
    ''' asked. False, with Values untouched, when any request fails.
    ''' </summary>
    Public Function GetSNMPBulk(ByVal IP As Object, ByVal OIDs() As String, ByRef Values As Object()()) As Boolean
        Try
            WaitForQueuedSets(IP)
            Dim rows As New List(Of Object())
            For start As Integer = 0 To OIDs.Length - 1 Step 30
                Dim count As Integer = Math.Min(30, OIDs.Length - start)
                Dim part(count - 1) As String
                Array.Copy(OIDs, start, part, 0, count)
                rows.AddRange(NewSnmp(IP).GetBulk(part, False))
            Next
            Values = rows.ToArray
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function SetSNMPInt(ByVal IP As Object, ByVal OID As String, ByVal Value As Integer) As Boolean
        Return QueueSet(IP, New Object() {OID, Value})
    End Function

    Public Function SetSNMPString(ByVal IP As Object, ByVal OID As String, ByVal Value As String) As Boolean
        Return QueueSet(IP, New Object() {OID, If(Value, "")})
    End Function

    ''' <summary>
    ''' The address goes out as an SNMP IpAddress; False for a value that is not one.
    ''' </summary>
    Public Function SetSNMPIP(ByVal IP As Object, ByVal OID As String, ByVal Value As Object) As Boolean
        Dim address As IPAddress = Nothing
        If Not IPAddress.TryParse(IPText(Value), address) Then Return False
        Return QueueSet(IP, New Object() {OID, address.GetAddressBytes})
    End Function

    ''' <summary>
    ''' The MAC, 12 hex digits with or without colons, goes out as 6 octets; False otherwise.
    ''' </summary>
    Public Function SetSNMPMAC(ByVal IP As Object, ByVal OID As String, ByVal Value As String) As Boolean
        Dim hex As String = If(Value, "").Replace(":", "")
        If hex.Length <> 12 Then Return False
        Dim octets(5) As Byte
        Try
            For i As Integer = 0 To 5
                octets(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
            Next
        Catch
            Return False
        End Try
        Return QueueSet(IP, New Object() {OID, octets})
    End Function

    ''' <summary>
    ''' Each row is {OID, value}; numbers go out as INTEGER, text as OCTET STRING, 4 bytes as an
    ''' IpAddress and other bytes as OCTET STRING.
    ''' </summary>
    Public Function SetSNMPBulk(ByVal IP As Object, ByVal Values As Object()()) As Boolean
        Try
            Return QueueSet(IP, Values.Select(Function(row) New Object() {CStr(row(0)), SnmpValue(row(1))}).ToArray)
        Catch
            Return False
        End Try
    End Function

    Private Shared Function SnmpValue(ByVal Value As Object) As Object
        If TypeOf Value Is Integer Or TypeOf Value Is String Or TypeOf Value Is Byte() Then Return Value
        Return CInt(Value)
    End Function

    ''' <summary>
    ''' True when every queued write has been sent.
    ''' </summary>
    Public Function SetSNMPQueueEmpty() As Boolean
        SyncLock _SetQueue
            Return _SetQueue.Count = 0 And _SetAddress Is Nothing
        End SyncLock
    End Function

    ''' <summary>
    ''' Writes go out in order on one thread, so callers are not held up by slow devices; the
    ''' result is True once the write is queued.
    ''' </summary>
    Private Function QueueSet(ByVal IP As Object, ParamArray ByVal Rows As Object()()) As Boolean
        If _Disposed Then Return False
        SyncLock _SetQueue
            _SetQueue.Enqueue(New KeyValuePair(Of String, Object()())(IPText(IP), Rows))
            If _SetThread Is Nothing Then
                _SetThread = New Thread(AddressOf SendQueuedSets)
                _SetThread.IsBackground = True
                _SetThread.Name = "SNMP set queue"
                _SetThread.Start()
            End If
            Monitor.PulseAll(_SetQueue)
        End SyncLock
        Return True
    End Function

    Private Sub SendQueuedSets()
        While Not _Disposed
            Dim job As KeyValuePair(Of String, Object()())
            SyncLock _SetQueue
                _SetAddress = Nothing
                Monitor.PulseAll(_SetQueue)
                While _SetQueue.Count = 0 And Not _Disposed
                    Monitor.Wait(_SetQueue)
                End While
                If _Disposed Then Exit While
                job = _SetQueue.Dequeue
                _SetAddress = job.Key
            End SyncLock
            Try
                NewSnmp(job.Key).SetBulk(job.Value, False)
            Catch
            End Try
        End While
    End Sub
#End Region

#Region "Serial"
    ''' <summary>
    ''' Opens the serial link to the device with this MAC; a second call for the same MAC clears
    ''' what it has received.
    ''' </summary>
    Public Sub CreateSerialObject(ByVal MAC As String)
        If _SerialAdapter Is Nothing OrElse String.IsNullOrEmpty(MAC) Then Exit Sub
        SyncLock _Serials
            If _Serials.ContainsKey(MAC) Then
                _Serials(MAC).rx_flush()
            Else
                _Serials.Add(MAC, _SerialAdapter.Create(MAC))
            End If
            If _SerialThread Is Nothing Then
                _SerialThread = New Thread(AddressOf ReceiveSerial)
                _SerialThread.IsBackground = True
                _SerialThread.Name = "Serial receive"
                _SerialThread.Start()
            End If
        End SyncLock
    End Sub

    Public Sub DestroySerialObject(ByVal MAC As String)
        SyncLock _Serials
            If _Serials.ContainsKey(MAC) Then
                _Serials(MAC).Dispose()
                _Serials.Remove(MAC)
            End If
        End SyncLock
    End Sub

    Public Function SerialCreated(ByVal MAC As String) As Boolean
        SyncLock _Serials
            Return _Serials.ContainsKey(MAC)
        End SyncLock
    End Function

    ''' <summary>
    ''' Sends the bytes to the device's microcontroller; the number sent, 0 when there is no link.
    ''' </summary>
    Public Function SendSerial(ByVal MAC As String, ByVal Data() As Byte) As Integer
        Dim link As CalriLix.PASSBridge.Serial = Nothing
        SyncLock _Serials
            If Not _Serials.TryGetValue(MAC, link) Then Return 0
        End SyncLock
        Try
            Return link.send(Data)
        Catch
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' The MAC of the adapter the serial links run over, 12 hex digits; the devices send their
    ''' serial replies to it.
    ''' </summary>
    Public Function SerialAdapterMAC() As String
        Dim nic As IPAddress = Nothing
        If IPAddress.TryParse(GetAdapterIP(_AdapterID), nic) Then
            For Each ni As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces
                For Each ua As UnicastIPAddressInformation In ni.GetIPProperties.UnicastAddresses
                    If ua.Address.Equals(nic) Then Return ni.GetPhysicalAddress.ToString.PadLeft(12, "0"c)
                Next
            Next
        End If
        Return "000000000000"
    End Function

    ''' <summary>
    ''' The link carries a byte stream, so replies that arrived together are cut apart again
    ''' where a frame's footer is followed by the next frame's header.
    ''' </summary>
    Private Shared Function SplitFrames(ByVal Data() As Byte) As List(Of Byte())
        Dim frames As New List(Of Byte())
        Dim start As Integer = 0
        For i As Integer = 0 To Data.Length - 2
            If Data(i) = SerialProtocol.Footer And Data(i + 1) = SerialProtocol.Header Then
                frames.Add(Data.Skip(start).Take(i + 1 - start).ToArray)
                start = i + 1
            End If
        Next
        frames.Add(Data.Skip(start).ToArray)
        Return frames
    End Function

    Private Sub ReceiveSerial()
        While Not _Disposed
            Dim links As KeyValuePair(Of String, CalriLix.PASSBridge.Serial)()
            SyncLock _Serials
                links = _Serials.ToArray
            End SyncLock
            For Each link As KeyValuePair(Of String, CalriLix.PASSBridge.Serial) In links
                Try
                    Dim depth As Integer = link.Value.rx_depth
                    If depth > 0 Then
                        For Each frame As Byte() In SplitFrames(link.Value.receive(depth))
                            RaiseEvent SerialDataReceived(link.Key, frame)
                        Next
                    End If
                Catch
                End Try
            Next
            Thread.Sleep(10)
        End While
    End Sub
#End Region

#Region "Firmware"
    ''' <summary>
    ''' The image files (*.bin) in the firmware folder, without extension, sorted; the index in
    ''' this list selects the file for StartDownloadFirmware.
    ''' </summary>
    Public Function GetAllFirmwareFilenames() As String()
        If Not Directory.Exists(_FirmwareFolder) Then Return New String() {}
        Dim names() As String = Directory.GetFiles(_FirmwareFolder, "*.bin").Select(Function(f) Path.GetFileNameWithoutExtension(f)).ToArray
        Array.Sort(names, StringComparer.OrdinalIgnoreCase)
        Return names
    End Function

    Public Function GetFirmwareFileName(ByVal Index As Integer) As String
        Dim names() As String = GetAllFirmwareFilenames()
        If Index < 0 Or Index >= names.Length Then Return "Unknown"
        Return names(Index)
    End Function

    Public Function GetJobProgress() As FirmwareJobProgress
        SyncLock _SaveProgress
            Return New FirmwareJobProgress(_JobProgress.StatusCode, _JobProgress.PercentDone, _JobProgress.StatusMessage)
        End SyncLock
    End Function

    Private Sub SetJobProgress(ByVal Code As Integer, ByVal Percent As Integer, ByVal Message As String)
        SyncLock _SaveProgress
            _JobProgress = New FirmwareJobProgress(Code, Percent, Message)
        End SyncLock
    End Sub

    Private Shared Function PartsFolder() As String
        Return Path.Combine(Path.GetTempPath(), "DALROTO_firmware")
    End Function

    ''' <summary>
    ''' Reads the firmware parts from the device over TFTP in the background; the device then is
    ''' the one StartDownloadFirmware writes to.
    ''' </summary>
    Public Sub StartUploadFirmware(ByVal IP As Object)
        _FirmwareIP = IPText(IP)
        SetJobProgress(0, 0, "Reading the device firmware...")
        StartJob(AddressOf UploadParts)
    End Sub

    Private Sub UploadParts()
        Try
            Directory.CreateDirectory(PartsFolder)
            Dim client As New TFTP.TFTPClient(_FirmwareIP)
            _PartSizes.Clear()
            For i As Integer = 0 To PartNames.Length - 1
                Dim localFile As String = Path.Combine(PartsFolder, PartNames(i) & ".bin")
                If File.Exists(localFile) Then File.Delete(localFile)
                SetJobProgress(0, i * 100 \ PartNames.Length, "Reading part " & PartNames(i) & "...")
                If Not client.Get(PartNames(i), localFile) Then
                    SetJobProgress(2, i * 100 \ PartNames.Length, "The device did not send part " & PartNames(i) & ".")
                    Exit Sub
                End If
                _PartSizes(PartNames(i)) = CInt(New FileInfo(localFile).Length)
            Next
            SetJobProgress(1, 100, "Done.")
        Catch ex As Exception
            SetJobProgress(2, 0, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the image file with this index to the device last read by StartUploadFirmware, in
    ''' the background, each part cut to the size the device gave for it.
    ''' </summary>
    Public Sub StartDownloadFirmware(ByVal Index As Integer)
        SetJobProgress(0, 0, "Sending the new firmware...")
        StartJob(Sub() DownloadParts(Index))
    End Sub

    Private Sub DownloadParts(ByVal Index As Integer)
        Try
            Dim names() As String = GetAllFirmwareFilenames()
            If Index < 0 Or Index >= names.Length Then
                SetJobProgress(2, 0, "No firmware file with that number.")
                Exit Sub
            End If
            If _FirmwareIP Is Nothing Or _PartSizes.Count < PartNames.Length Then
                SetJobProgress(2, 0, "The device firmware has not been read.")
                Exit Sub
            End If
            Dim image() As Byte = File.ReadAllBytes(Path.Combine(_FirmwareFolder, names(Index) & ".bin"))
            Dim client As New TFTP.TFTPClient(_FirmwareIP)
            For i As Integer = 0 To PartNames.Length - 1
                Dim part(_PartSizes(PartNames(i)) - 1) As Byte
                For b As Integer = 0 To part.Length - 1
                    part(b) = &HFF
                Next
                If PartOffsets(i) >= 0 And PartOffsets(i) < image.Length Then
                    Array.Copy(image, PartOffsets(i), part, 0, Math.Min(part.Length, image.Length - PartOffsets(i)))
                End If
                Dim localFile As String = Path.Combine(PartsFolder, PartNames(i) & ".new")
                File.WriteAllBytes(localFile, part)
                SetJobProgress(0, i * 100 \ PartNames.Length, "Writing part " & PartNames(i) & "...")
                If Not client.Put(PartNames(i), localFile) Then
                    SetJobProgress(2, i * 100 \ PartNames.Length, "The device did not take part " & PartNames(i) & ".")
                    Exit Sub
                End If
            Next
            SetJobProgress(1, 100, "Done.")
        Catch ex As Exception
            SetJobProgress(2, 0, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Has the device write its settings to flash, in the background, once the queued writes
    ''' have gone out; GetSaveProgress tells when it is done.
    ''' </summary>
    Public Sub SaveToDSP(ByVal IP As Object)
        Dim address As String = IPText(IP)
        SyncLock _SaveProgress
            _SaveProgress(address) = New FirmwareJobProgress(0, 0, "Saving...")
        End SyncLock
        StartJob(Sub() SaveFlash(address))
    End Sub

    Private Sub SaveFlash(ByVal IP As String)
        Dim result As New FirmwareJobProgress(2, 0, "The device did not save.")
        Try
            While Not SetSNMPQueueEmpty()
                Thread.Sleep(5)
            End While
            NewSnmp(IP).SetInteger(FlashWriteOID, 1, False)
            Dim started As DateTime = Date.Now
            Dim value As Integer = 1
            While (Date.Now - started).TotalSeconds < 20
                If GetSNMPInt(IP, FlashWriteOID, value) AndAlso value = 0 Then
                    result = New FirmwareJobProgress(1, 100, "Saved.")
                    Exit While
                End If
                Thread.Sleep(100)
            End While
        Catch ex As Exception
            result = New FirmwareJobProgress(2, 0, ex.Message)
        End Try
        SyncLock _SaveProgress
            _SaveProgress(IP) = result
        End SyncLock
    End Sub

    Public Function GetSaveProgress(ByVal IP As Object) As FirmwareJobProgress
        SyncLock _SaveProgress
            Dim progress As FirmwareJobProgress = Nothing
            If _SaveProgress.TryGetValue(IPText(IP), progress) Then Return progress
        End SyncLock
        Return New FirmwareJobProgress(2, 0, "No save started.")
    End Function

    Private Shared Sub StartJob(ByVal Job As ThreadStart)
        Dim worker As New Thread(Job)
        worker.IsBackground = True
        worker.Start()
    End Sub
#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        _Disposed = True
        StopComm()
        SyncLock _SetQueue
            Monitor.PulseAll(_SetQueue)
        End SyncLock
        SyncLock _Serials
            For Each link As CalriLix.PASSBridge.Serial In _Serials.Values
                link.Dispose()
            Next
            _Serials.Clear()
        End SyncLock
    End Sub
End Class
