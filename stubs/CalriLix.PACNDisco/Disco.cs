// Stand-in for the outside CalriLix.PACNDisco library (discovery of the devices on a network adapter).
// One adapter, "lo" with ip 127.0.0.1, listed in the same order as the PASSBridge stand-in's. The
// devices are those the device simulator reports: a background poll sends "LIST" to its discovery
// endpoint on UDP 127.0.0.1:30303 every second and reads one "MAC IP" line per device; a device's
// age is the time in seconds since a reply last listed it. device_set_ip sends "SETIP <MAC> <IP>" there.
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace CalriLix.PACNDisco
{
    public class StringVector
    {
        private readonly string[] items;
        internal StringVector(string[] items) { this.items = items; }
        public int length { get { return items.Length; } }
        public string at(int i) { return items[i]; }
    }

    /// <summary>A discovered device; valid is false at the end of the list and for a MAC not found.</summary>
    public class Device
    {
        public bool valid;
        public string mac = "";
        public string ip = "";
        public int age;
    }

    public class Adapter
    {
        public string ip;

        internal Adapter(string ip)
        {
            this.ip = ip;
            DiscoveryTable.Start();
        }

        public Device device_first()
        {
            List<Device> list = DiscoveryTable.Snapshot();
            return list.Count > 0 ? list[0] : new Device();
        }

        public Device device_next(Device d)
        {
            List<Device> list = DiscoveryTable.Snapshot();
            int i = list.FindIndex(x => x.mac == d.mac);
            return i >= 0 && i + 1 < list.Count ? list[i + 1] : new Device();
        }

        public Device device_get(string mac)
        {
            Device found = DiscoveryTable.Snapshot().Find(x => string.Equals(x.mac, mac, StringComparison.OrdinalIgnoreCase));
            return found ?? new Device();
        }

        /// <summary>Moves the device with this MAC to a new address; true when the simulator confirms.</summary>
        public bool device_set_ip(string mac, string newIP)
        {
            if (DiscoveryTable.Ask("SETIP " + mac.ToUpperInvariant() + " " + newIP) != "OK")
                return false;
            DiscoveryTable.Poll();
            return true;
        }
    }

    public class Manager
    {
        public StringVector adapters { get { return new StringVector(DiscoveryTable.AdapterNames); } }

        /// <summary>The adapter of that name, or null for a name not in adapters.</summary>
        public Adapter adapter_get(string name)
        {
            return Array.IndexOf(DiscoveryTable.AdapterNames, name) >= 0 ? new Adapter(DiscoveryTable.AdapterIP) : null;
        }
    }

    /// <summary>The devices the simulator's discovery endpoint lists, shared with the PASSBridge stand-in.</summary>
    internal static class DiscoveryTable
    {
        internal static readonly string[] AdapterNames = { "lo" };
        internal const string AdapterIP = "127.0.0.1";
        private static readonly IPEndPoint endpoint = new IPEndPoint(IPAddress.Loopback, 30303);
        private static readonly Dictionary<string, KeyValuePair<string, DateTime>> seen =
            new Dictionary<string, KeyValuePair<string, DateTime>>();
        private static readonly List<string> order = new List<string>();
        private static Thread poller;

        /// <summary>Starts the background poll once, after a first poll so a new adapter sees the devices at once.</summary>
        internal static void Start()
        {
            lock (seen)
            {
                if (poller != null)
                    return;
                Poll();
                poller = new Thread(() => { while (true) { Thread.Sleep(1000); Poll(); } });
                poller.IsBackground = true;
                poller.Name = "PACNDisco poll";
                poller.Start();
            }
        }

        internal static List<Device> Snapshot()
        {
            List<Device> list = new List<Device>();
            lock (seen)
            {
                foreach (string mac in order)
                    list.Add(new Device { valid = true, mac = mac, ip = seen[mac].Key, age = (int)(DateTime.UtcNow - seen[mac].Value).TotalSeconds });
            }
            return list;
        }

        /// <summary>The IP address the simulator last gave for a MAC, or null.</summary>
        internal static string IPOf(string mac)
        {
            Start();
            lock (seen)
            {
                KeyValuePair<string, DateTime> entry;
                return seen.TryGetValue(mac.ToUpperInvariant(), out entry) ? entry.Key : null;
            }
        }

        /// <summary>Sends one command to the simulator's control endpoint; its reply, or null without one.</summary>
        internal static string Ask(string command)
        {
            try
            {
                using (UdpClient udp = new UdpClient(new IPEndPoint(IPAddress.Loopback, 0)))
                {
                    byte[] bytes = Encoding.ASCII.GetBytes(command);
                    udp.Send(bytes, bytes.Length, endpoint);
                    if (!udp.Client.Poll(300000, SelectMode.SelectRead))
                        return null;
                    IPEndPoint from = null;
                    return Encoding.ASCII.GetString(udp.Receive(ref from)).Trim();
                }
            }
            catch (SocketException)
            {
                return null; // no simulator running
            }
        }

        internal static void Poll()
        {
            string reply = Ask("LIST");
            if (reply == null)
                return; // the devices keep ageing
            lock (seen)
            {
                foreach (string line in reply.Split('\n'))
                {
                    string[] words = line.Trim().Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                    if (words.Length < 2)
                        continue;
                    string mac = words[0].ToUpperInvariant();
                    if (!seen.ContainsKey(mac))
                        order.Add(mac);
                    seen[mac] = new KeyValuePair<string, DateTime>(words[1], DateTime.UtcNow);
                }
            }
        }
    }
}
