// Stand-in for the outside CalriLix.PASSBridge native layer (the vendor's serial-over-network bridge):
// pa.cn.adapter_t, pa.cn.serial_t, the pa.cn.Module1.serial_* functions, Manager, StringVector,
// Adapter.Create and Serial.send/receive. One adapter, "lo" (127.0.0.1), in the same order as the
// PACNDisco stand-in's. A serial link for a MAC carries the frame bytes as UDP datagrams to and from
// port 30304 of the device's address (as the device simulator's discovery endpoint lists it); the
// replies are queued for rx_depth and receive.
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Threading;
using CalriLix.PACNDisco;

namespace CalriLix.PASSBridge.pa.cn
{
    /// <summary>Opaque native handles: each holds the id of a managed channel.</summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct adapter_t { public int id; }

    [StructLayout(LayoutKind.Sequential)]
    public struct serial_t { public int id; }

    /// <summary>The native layer's functions, over the channels below.</summary>
    public static unsafe class Module1
    {
        private static readonly Dictionary<int, Channel> channels = new Dictionary<int, Channel>();
        private static int nextId;

        internal static adapter_t* adapter_open(string name)
        {
            adapter_t* a = (adapter_t*)Marshal.AllocHGlobal(sizeof(adapter_t));
            a->id = Interlocked.Increment(ref nextId);
            return a;
        }

        internal static serial_t* serial_open(adapter_t* adapter, string mac)
        {
            serial_t* s = (serial_t*)Marshal.AllocHGlobal(sizeof(serial_t));
            s->id = Interlocked.Increment(ref nextId);
            lock (channels)
                channels[s->id] = new Channel(mac);
            return s;
        }

        private static Channel Of(serial_t* s)
        {
            lock (channels)
                return channels[s->id];
        }

        internal static int serial_send(serial_t* s, byte[] data) { return Of(s).Send(data); }
        internal static byte[] serial_receive(serial_t* s, int n) { return Of(s).Receive(n); }

        public static void serial_set_baud_rate(serial_t* s, int v) { Of(s).baudRate = v; }
        public static int serial_get_baud_rate(serial_t* s) { return Of(s).baudRate; }
        public static void serial_set_tx_delay(serial_t* s, int v) { Of(s).txDelay = v; }
        public static int serial_get_tx_delay(serial_t* s) { return Of(s).txDelay; }
        public static void serial_set_tx_buffer_size(serial_t* s, int v) { Of(s).txBufferSize = v; }
        public static int serial_get_tx_buffer_size(serial_t* s) { return Of(s).txBufferSize; }
        public static void serial_set_rx_buffer_size(serial_t* s, int v) { Of(s).rxBufferSize = v; }
        public static int serial_get_rx_buffer_size(serial_t* s) { return Of(s).rxBufferSize; }
        public static int serial_get_rx_queue_depth(serial_t* s) { return Of(s).Depth; }
        public static int serial_get_rx_dropped(serial_t* s) { return Of(s).dropped; }
        public static void serial_set_read_interval_timeout(serial_t* s, int v) { Of(s).readInterval = v; }
        public static int serial_get_read_interval_timeout(serial_t* s) { return Of(s).readInterval; }
        public static void serial_set_read_total_timeout_multiplier(serial_t* s, int v) { Of(s).readMultiplier = v; }
        public static int serial_get_read_total_timeout_multiplier(serial_t* s) { return Of(s).readMultiplier; }
        public static void serial_set_read_total_timeout_constant(serial_t* s, int v) { Of(s).readConstant = v; }
        public static int serial_get_read_total_timeout_constant(serial_t* s) { return Of(s).readConstant; }
        public static void serial_flush_rx_queue(serial_t* s) { Of(s).Flush(); }
    }

    /// <summary>One device's link: datagrams to its port 30304, replies queued up to the receive buffer size.</summary>
    internal sealed class Channel
    {
        private const int BridgePort = 30304;
        private readonly string mac;
        private readonly UdpClient udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, 0));
        private readonly Queue<byte> rx = new Queue<byte>();
        internal int baudRate = 57600, txDelay = 50, txBufferSize = 2048, rxBufferSize = 1 << 17, dropped;
        internal int readInterval, readMultiplier, readConstant;

        internal Channel(string mac)
        {
            this.mac = mac;
            udp.BeginReceive(OnReceive, null);
        }

        private void OnReceive(IAsyncResult ar)
        {
            try
            {
                IPEndPoint from = null;
                byte[] data = udp.EndReceive(ar, ref from);
                lock (rx)
                {
                    foreach (byte b in data)
                    {
                        if (rx.Count < rxBufferSize)
                            rx.Enqueue(b);
                        else
                            dropped++;
                    }
                    Monitor.PulseAll(rx);
                }
            }
            catch (SocketException) { } // ICMP port unreachable: the device is gone
            catch (ObjectDisposedException) { return; }
            udp.BeginReceive(OnReceive, null);
        }

        /// <summary>Sends the bytes as one datagram; 0 when discovery does not know the device.</summary>
        internal int Send(byte[] data)
        {
            string ip = DiscoveryTable.IPOf(mac);
            if (ip == null)
                return 0;
            return udp.Send(data, data.Length, new IPEndPoint(IPAddress.Parse(ip), BridgePort));
        }

        internal int Depth { get { lock (rx) return rx.Count; } }

        internal void Flush() { lock (rx) rx.Clear(); }

        /// <summary>
        /// Up to n queued bytes, waiting for more at most read_total_timeout_multiplier * n +
        /// read_total_timeout_constant ms in all and read_interval_timeout ms between bytes (0: no limit).
        /// </summary>
        internal byte[] Receive(int n)
        {
            DateTime deadline = DateTime.UtcNow.AddMilliseconds(readMultiplier * n + readConstant);
            List<byte> result = new List<byte>(n);
            lock (rx)
            {
                while (true)
                {
                    while (rx.Count > 0 && result.Count < n)
                        result.Add(rx.Dequeue());
                    int left = (int)(deadline - DateTime.UtcNow).TotalMilliseconds;
                    if (result.Count >= n || left <= 0)
                        break;
                    if (!Monitor.Wait(rx, readInterval > 0 ? Math.Min(left, readInterval) : left) && readInterval > 0 && result.Count > 0)
                        break;
                }
            }
            return result.ToArray();
        }
    }
}

namespace CalriLix.PASSBridge
{
    using CalriLix.PASSBridge.pa.cn;

    /// <summary>The bridge's list of names, the same as the discovery library's.</summary>
    public class StringVector : CalriLix.PACNDisco.StringVector
    {
        internal StringVector(string[] items) : base(items) { }
    }

    public class Manager
    {
        public StringVector adapters { get { return new StringVector(DiscoveryTable.AdapterNames); } }

        /// <summary>The adapter of that name, or null for a name not in adapters.</summary>
        public unsafe Adapter adapter_get(string name)
        {
            return Array.IndexOf(DiscoveryTable.AdapterNames, name) >= 0 ? new Adapter(Module1.adapter_open(name)) : null;
        }
    }

    public partial class Adapter
    {
        /// <summary>Opens the serial link to the device with this MAC (12 hex digits).</summary>
        public unsafe Serial Create(string mac)
        {
            return new Serial(Module1.serial_open(adapter, mac));
        }
    }

    public partial class Serial
    {
        /// <summary>Sends the bytes to the device; returns how many were sent.</summary>
        public unsafe int send(byte[] data)
        {
            return serial != null ? Module1.serial_send(serial, data) : 0;
        }

        /// <summary>Takes up to n bytes from the receive queue (see the read timeouts).</summary>
        public unsafe byte[] receive(int n)
        {
            return serial != null ? Module1.serial_receive(serial, n) : new byte[0];
        }
    }
}
