// Stand-in for the networked devices that DALROTO and BeamWare II drive (DSP amplifiers, Iconyx
// columns, CalriLix sources): not the real hardware, a plain simulator on this machine's loopback.
// Config file: one device a line, "MAC(12 hex digits) 127.0.0.N sysDescr words... [key=value...]".
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace DeviceSimulator
{
    /// <summary>
    /// Plays every configured device on its own 127.0.0.N address, and answers the discovery and
    /// control endpoint on UDP 127.0.0.1:30303 ("LIST" and "SETIP &lt;MAC&gt; &lt;IP&gt;").
    /// </summary>
    public sealed class Simulator : IDisposable
    {
        public const int DiscoveryPort = 30303;

        private readonly List<SimDevice> devices = new List<SimDevice>();
        private Socket discovery;
        private SerialBus serial;

        public Simulator(string configPath) : this(File.ReadAllLines(configPath))
        {
        }

        public Simulator(IEnumerable<string> lines)
        {
            foreach (string raw in lines)
            {
                string line = raw.Split('#')[0].Trim();
                if (line.Length == 0)
                    continue;
                string[] tokens = line.Split(new[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length < 3 || tokens[0].Length != 12)
                    throw new FormatException("Bad device line: " + raw);
                Dictionary<string, string> options = tokens.Skip(2).Where(t => t.Contains('='))
                    .ToDictionary(t => t.Split('=')[0], t => t.Split('=')[1]);
                string[] words = tokens.Skip(2).Where(t => !t.Contains('=')).ToArray();
                devices.Add(new SimDevice(tokens[0], tokens[1], words, options));
            }
        }

        /// <summary>Optional serial device path (one end of a pty pair) on which the Iconyx columns answer RS-485 frames.</summary>
        public string SerialPath { get; set; }

        public IList<SimDevice> Devices { get { return devices.AsReadOnly(); } }

        public SimDevice Device(string mac)
        {
            return devices.FirstOrDefault(d => d.Mac.Equals(mac.Replace(":", ""), StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// How long Start waits for addresses that another process still holds (such as a
        /// simulator in a test run that is ending) before it gives up.
        /// </summary>
        public TimeSpan BindWait { get; set; } = TimeSpan.FromMinutes(3);

        public void Start()
        {
            DateTime until = DateTime.Now + BindWait;
            while (true)
            {
                try
                {
                    foreach (SimDevice d in devices)
                        d.Bind(d.IP);
                    discovery = SimDevice.Exclusive();
                    discovery.Bind(new IPEndPoint(IPAddress.Loopback, DiscoveryPort));
                    break;
                }
                catch (SocketException ex)
                {
                    Stop();
                    if (ex.SocketErrorCode != SocketError.AddressAlreadyInUse || DateTime.Now > until)
                        throw;
                    Thread.Sleep(200);
                }
            }
            new Thread(() => SimDevice.Receive(discovery, Discovery)) { IsBackground = true, Name = "discovery" }.Start();
            if (!string.IsNullOrEmpty(SerialPath))
                serial = new SerialBus(SerialPath, devices.SelectMany(d => d.Columns));
        }

        public void Stop()
        {
            if (discovery != null)
                discovery.Close();
            discovery = null;
            if (serial != null)
                serial.Close();
            serial = null;
            foreach (SimDevice d in devices)
                d.Unbind();
        }

        public void Dispose()
        {
            Stop();
        }

        private void Discovery(byte[] data, EndPoint from, Socket s)
        {
            string[] cmd = Encoding.ASCII.GetString(data).Trim().Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
            string reply;
            if (cmd.Length == 1 && cmd[0].ToUpperInvariant() == "LIST")
            {
                lock (devices)
                {
                    foreach (SimDevice d in devices)
                        d.LastListed = DateTime.Now;
                    reply = string.Join("\n", devices.Select(d => d.Mac + " " + d.IP).ToArray());
                }
            }
            else if (cmd.Length == 3 && cmd[0].ToUpperInvariant() == "SETIP")
                reply = SetIP(cmd[1], cmd[2]);
            else
                reply = "ERR unknown command";
            s.SendTo(Encoding.ASCII.GetBytes(reply), from);
        }

        /// <summary>Moves a device to a new address; 0.0.0.0 leaves it without one.</summary>
        private string SetIP(string mac, string ip)
        {
            IPAddress address;
            if (!IPAddress.TryParse(ip, out address) || address.AddressFamily != AddressFamily.InterNetwork)
                return "ERR bad address";
            lock (devices)
            {
                SimDevice device = Device(mac);
                if (device == null)
                    return "ERR unknown MAC";
                ip = address.ToString();
                if (ip != "0.0.0.0" && devices.Any(d => d != device && d.IP == ip))
                    return "ERR address in use";
                string old = device.IP;
                try
                {
                    device.Bind(ip);
                }
                catch (SocketException ex)
                {
                    device.Bind(old);
                    return "ERR " + ex.Message;
                }
            }
            return "OK";
        }
    }
}
