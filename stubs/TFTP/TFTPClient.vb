' Stand-in for the outside TFTP client library (TFTP.TFTPClient): a small RFC 1350 client, octet
' mode over UDP port 69, for reading and writing files on a device.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Reads and writes files on one TFTP server. Get and Put return False on any failure and never
''' throw; Get leaves no local file behind when it fails.
''' </summary>
Public Class TFTPClient
    Private Const BlockSize As Integer = 512
    Private Const Tries As Integer = 5
    Private ReadOnly _Server As IPEndPoint
    Private _TimeoutMs As Integer = 1000

    Public Sub New(ByVal Host As Object)
        _Server = New IPEndPoint(IPAddress.Parse(Host.ToString), 69)
    End Sub

    ''' <summary>
    ''' Milliseconds to wait for each answer before sending again (five tries).
    ''' </summary>
    Public Property Timeout() As Integer
        Get
            Return _TimeoutMs
        End Get
        Set(ByVal value As Integer)
            _TimeoutMs = value
        End Set
    End Property

    ''' <summary>
    ''' Copies the server's file RemoteFile to LocalFile.
    ''' </summary>
    Public Function [Get](ByVal RemoteFile As String, ByVal LocalFile As String) As Boolean
        Dim data As New MemoryStream
        Try
            Using udp As New UdpClient(New IPEndPoint(IPAddress.Any, 0))
                Dim peer As IPEndPoint = _Server
                Dim packet() As Byte = Request(1, RemoteFile)
                Dim expected As Integer = 1
                Do
                    Dim reply() As Byte = Exchange(udp, packet, peer, 3, expected)
                    If reply Is Nothing Then Return False
                    data.Write(reply, 4, reply.Length - 4)
                    packet = {0, 4, reply(2), reply(3)}
                    If reply.Length - 4 < BlockSize Then
                        udp.Send(packet, packet.Length, peer)
                        Exit Do
                    End If
                    expected = (expected + 1) And &HFFFF
                Loop
            End Using
            File.WriteAllBytes(LocalFile, data.ToArray)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies LocalFile to the server as RemoteFile.
    ''' </summary>
    Public Function Put(ByVal RemoteFile As String, ByVal LocalFile As String) As Boolean
        Try
            Dim content() As Byte = File.ReadAllBytes(LocalFile)
            Using udp As New UdpClient(New IPEndPoint(IPAddress.Any, 0))
                Dim peer As IPEndPoint = _Server
                If Exchange(udp, Request(2, RemoteFile), peer, 4, 0) Is Nothing Then Return False
                Dim block As Integer = 1
                Dim offset As Integer = 0
                Do
                    Dim count As Integer = Math.Min(BlockSize, content.Length - offset)
                    Dim packet(3 + count) As Byte
                    packet(1) = 3
                    packet(2) = CByte(block >> 8)
                    packet(3) = CByte(block And &HFF)
                    Array.Copy(content, offset, packet, 4, count)
                    If Exchange(udp, packet, peer, 4, block) Is Nothing Then Return False
                    offset += count
                    If count < BlockSize Then Return True
                    block = (block + 1) And &HFFFF
                Loop
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Shared Function Request(ByVal Opcode As Byte, ByVal FileName As String) As Byte()
        Dim name() As Byte = System.Text.Encoding.ASCII.GetBytes(FileName & ChrW(0) & "octet" & ChrW(0))
        Dim packet(name.Length + 1) As Byte
        packet(1) = Opcode
        Array.Copy(name, 0, packet, 2, name.Length)
        Return packet
    End Function

    ''' <summary>
    ''' Sends the packet until the expected answer (opcode and block number) comes back. The first
    ''' answer fixes the server's port for the rest of the transfer. Nothing on an error packet
    ''' or when every try timed out.
    ''' </summary>
    Private Function Exchange(ByVal Udp As UdpClient, ByVal Packet() As Byte, ByRef Peer As IPEndPoint, ByVal Opcode As Integer, ByVal Block As Integer) As Byte()
        For attempt As Integer = 1 To Tries
            Udp.Send(Packet, Packet.Length, Peer)
            Dim deadline As DateTime = DateTime.UtcNow.AddMilliseconds(_TimeoutMs)
            While DateTime.UtcNow < deadline
                Dim left As Integer = CInt((deadline - DateTime.UtcNow).TotalMilliseconds)
                If Not Udp.Client.Poll(Math.Max(left, 1) * 1000, SelectMode.SelectRead) Then Exit While
                Dim from As New IPEndPoint(IPAddress.Any, 0)
                Dim reply() As Byte
                Try
                    reply = Udp.Receive(from)
                Catch ex As SocketException
                    Exit While
                End Try
                If reply.Length < 4 OrElse Not from.Address.Equals(Peer.Address) Then Continue While
                If Peer.Port = 69 Then Peer = from Else If from.Port <> Peer.Port Then Continue While
                If reply(1) = 5 Then Return Nothing
                If reply(1) = Opcode AndAlso ((CInt(reply(2)) << 8) Or reply(3)) = Block Then Return reply
            End While
        Next
        Return Nothing
    End Function
End Class
