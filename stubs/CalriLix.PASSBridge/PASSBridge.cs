// Stand-in for the outside CalriLix.PASSBridge native layer (serial-over-network bridge).
using System;
using System.Runtime.InteropServices;

namespace CalriLix.PASSBridge.pa.cn
{
    [StructLayout(LayoutKind.Sequential)]
    public struct adapter_t { public int id; }

    [StructLayout(LayoutKind.Sequential)]
    public struct serial_t { public int id; }

    public static unsafe class Module1
    {
        public static void serial_set_baud_rate(serial_t* s, int v) { }
        public static int serial_get_baud_rate(serial_t* s) { return 0; }
        public static void serial_set_tx_delay(serial_t* s, int v) { }
        public static int serial_get_tx_delay(serial_t* s) { return 0; }
        public static void serial_set_tx_buffer_size(serial_t* s, int v) { }
        public static int serial_get_tx_buffer_size(serial_t* s) { return 0; }
        public static void serial_set_rx_buffer_size(serial_t* s, int v) { }
        public static int serial_get_rx_buffer_size(serial_t* s) { return 0; }
        public static int serial_get_rx_queue_depth(serial_t* s) { return 0; }
        public static int serial_get_rx_dropped(serial_t* s) { return 0; }
        public static void serial_set_read_interval_timeout(serial_t* s, int v) { }
        public static int serial_get_read_interval_timeout(serial_t* s) { return 0; }
        public static void serial_set_read_total_timeout_multiplier(serial_t* s, int v) { }
        public static int serial_get_read_total_timeout_multiplier(serial_t* s) { return 0; }
        public static void serial_set_read_total_timeout_constant(serial_t* s, int v) { }
        public static int serial_get_read_total_timeout_constant(serial_t* s) { return 0; }
        public static void serial_flush_rx_queue(serial_t* s) { }
    }
}

namespace CalriLix.PASSBridge
{
    public class StringVector
    {
        private readonly string[] items;
        internal StringVector(string[] items) { this.items = items; }
        public int length { get { return items.Length; } }
        public string at(int i) { return items[i]; }
    }

    public class Manager
    {
        public StringVector adapters { get { return new StringVector(new[] { "lo" }); } }
        public Adapter adapter_get(string name) { return null; }
    }

    public partial class Adapter
    {
        public Serial Create(string mac) { return null; }
    }

    public partial class Serial
    {
        public int send(byte[] data) { return 0; }
        public byte[] receive(int n) { return new byte[0]; }
    }
}
