// Stand-in for one networked device: its SNMP agent (UDP 161), TFTP server (UDP 69) and serial
// bridge endpoint (UDP 30304), all bound on the device's own loopback address.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;

namespace DeviceSimulator
{
    public enum DeviceKind { Amplifier, Iconyx, Source }

    public sealed class SimDevice
    {
        public const int SnmpPort = 161, TftpPort = 69, BridgePort = 30304;

        private readonly List<Socket> sockets = new List<Socket>();

        public string Mac { get; private set; }
        public string IP { get; private set; }
        public string SysDescr { get; private set; }
        public DeviceKind Kind { get; private set; }
        public SnmpAgent Snmp { get; private set; }
        public Tftp Tftp { get; private set; }
        /// <summary>The amplifier's microcontroller (null for other kinds).</summary>
        public AmpMicro Amp { get; private set; }
        /// <summary>The Iconyx column microcontrollers, one per column (empty for other kinds).</summary>
        public IconyxColumn[] Columns { get; private set; }
        /// <summary>When this device was last listed by the discovery endpoint.</summary>
        internal DateTime LastListed;

        /// <summary>
        /// words: the sysDescr words; options: key=value settings of the simulator (columns=N for
        /// an Iconyx, micro=vX.YY for the microcontroller version).
        /// </summary>
        public SimDevice(string mac, string ip, string[] words, IDictionary<string, string> options)
        {
            Mac = mac.ToUpperInvariant();
            IP = ip;
            SysDescr = string.Join(" ", words);
            Kind = words.Length > 5 && words[0] == "RH" && words[1] == "DALROTO"
                ? (words[3] == "Iconyx" || words[3] == "ICLive" || words[3] == "ICL-F" ? DeviceKind.Iconyx : DeviceKind.Amplifier)
                : DeviceKind.Source;
            bool rate96 = words.Length > 2 && words[2] == "96kHz";
            byte[] macBytes = Enumerable.Range(0, 6).Select(i => Convert.ToByte(Mac.Substring(i * 2, 2), 16)).ToArray();

            Snmp = new SnmpAgent();
            Snmp[SnmpAgent.SysDescr] = SnmpValue.Text(SysDescr);
            Snmp[SnmpAgent.SysName] = SnmpValue.Text((Kind == DeviceKind.Source ? words[0] : words[3]) + "-" + Mac.Substring(8));
            Snmp[SnmpAgent.SysLocation] = SnmpValue.Text("");
            Snmp["1.3.6.1.4.1.2680.1.1.2.7.0"] = SnmpValue.Int(1);                              // persistence
            Snmp[SnmpAgent.FlashWrite] = SnmpValue.Int(0);
            Snmp[SnmpAgent.LatencyWrite] = SnmpValue.Int(rate96 ? 0x701 : 0x600);
            Snmp[SnmpAgent.LatencyRead] = SnmpValue.Int(rate96 ? 0x701 : 0x600);
            Snmp["1.3.6.1.4.1.2680.1.1.8.4.0"] = SnmpValue.Int(2);                              // input mode: analog
            Snmp["1.3.6.1.4.1.2680.1.1.9.2.1.0"] = SnmpValue.Ip("0.0.0.0");                     // startup IP
            Snmp["1.3.6.1.4.1.2680.1.1.3.4.0"] = SnmpValue.Int(0);                              // error count
            Snmp["1.3.6.1.4.1.2680.1.1.3.3.0"] = SnmpValue.Int(0);                              // error code
            if (Kind == DeviceKind.Iconyx)
            {
                Snmp["1.3.6.1.4.1.2680.1.3.3.3.1.2.1"] = SnmpValue.Int(macBytes[4]);            // unique ID MSB
                Snmp["1.3.6.1.4.1.2680.1.3.3.3.1.2.2"] = SnmpValue.Int(macBytes[5]);            // unique ID LSB
            }
            if (Kind != DeviceKind.Source)
                foreach (KeyValuePair<string, long> register in StartRegisters(words[2]))
                    Snmp[register.Key] = SnmpValue.Int(register.Value);
            Snmp.Written += OnSnmpWritten;

            Tftp = new Tftp(SysDescr) { Stored = TakeImageDescription };
            string micro;
            options.TryGetValue("micro", out micro);
            Columns = new IconyxColumn[0];
            if (Kind == DeviceKind.Amplifier)
                Amp = new AmpMicro(Mac, micro ?? "v1.40", rate96);
            else if (Kind == DeviceKind.Iconyx)
            {
                string count;
                int n = options.TryGetValue("columns", out count) ? int.Parse(count) : 1;
                Columns = Enumerable.Range(0, n).Select(c => new IconyxColumn((byte)c, macBytes, micro ?? "v6.20", words[3].StartsWith("ICL"))).ToArray();
            }
        }

        /// <summary>The DSP registers a DALROTO unit at rate ("48kHz", "96kHz") starts with (registers.cfg, built in): OID and value.</summary>
        private static IEnumerable<KeyValuePair<string, long>> StartRegisters(string rate)
        {
            using (StreamReader reader = new StreamReader(typeof(SimDevice).Assembly.GetManifestResourceStream("registers.cfg")))
                foreach (string line in reader.ReadToEnd().Split('\n'))
                {
                    string[] tokens = line.Split('#')[0].Split(new[] { ' ', '\t', '\r' }, StringSplitOptions.RemoveEmptyEntries);
                    if (tokens.Length > 0 && tokens[0].EndsWith("kHz"))
                        tokens = tokens[0] == rate ? tokens.Skip(1).ToArray() : new string[0];
                    foreach (string pair in tokens.Skip(1))
                        yield return new KeyValuePair<string, long>("1.3.6.1.4.1.2680.1.4.2." + tokens[0] + ".2.1.2." + pair.Split('=')[0],
                            long.Parse(pair.Split('=')[1]));
                }
        }

        /// <summary>
        /// A DSP image's boot part s01 begins with the description of the code it holds ("RH DALROTO
        /// 48kHz PF1-200R v1.62 ..."): the device reports its rate, model and version from then on, as a
        /// unit does when the program restarts it on the new image. A part without one changes nothing.
        /// </summary>
        private void TakeImageDescription(string part, byte[] data)
        {
            string[] image = System.Text.Encoding.ASCII.GetString(data).Split('\0')[0].Split(' ');
            string[] words = SysDescr.Split(' ');
            if (part != "s01" || image.Length < 5 || image[0] != "RH" || image[1] != "DALROTO")
                return;
            Array.Copy(image, words, 5);
            SysDescr = string.Join(" ", words);
            Snmp[SnmpAgent.SysDescr] = SnmpValue.Text(SysDescr);
        }

        /// <summary>A flash write returns to 0 when done; a written latency becomes the current one.</summary>
        private void OnSnmpWritten(string[] oids)
        {
            if (oids.Contains(SnmpAgent.FlashWrite) && Snmp[SnmpAgent.FlashWrite].ToString() != "0")
                Task.Delay(400).ContinueWith(_ => Snmp[SnmpAgent.FlashWrite] = SnmpValue.Int(0));
            if (oids.Contains(SnmpAgent.LatencyWrite))
                Snmp[SnmpAgent.LatencyRead] = Snmp[SnmpAgent.LatencyWrite];
        }

        /// <summary>Binds the device's three endpoints on ip (nothing for 0.0.0.0).</summary>
        internal void Bind(string ip)
        {
            Unbind();
            IP = ip;
            if (ip == "0.0.0.0")
                return;
            IPAddress address = IPAddress.Parse(ip);
            try
            {
                Listen(address, SnmpPort, (data, from, s) =>
                {
                    byte[] reply = Snmp.Handle(data);
                    if (reply != null)
                        s.SendTo(reply, from);
                });
                Listen(address, TftpPort, (data, from, s) => Tftp.Handle(data, from, address));
                Listen(address, BridgePort, (data, from, s) => Bridge(data, bytes => SendTo(s, bytes, from)));
            }
            catch
            {
                Unbind();
                throw;
            }
        }

        internal void Unbind()
        {
            lock (sockets)
            {
                foreach (Socket s in sockets)
                    s.Close();
                sockets.Clear();
            }
        }

        /// <summary>One frame from the serial bridge for the device's microcontroller(s).</summary>
        private void Bridge(byte[] frame, Action<byte[]> reply)
        {
            if (frame.Length < 3)
                return;
            if (Amp != null)
                Amp.Handle(frame, reply);
            else if (frame[1] < Columns.Length && !Columns[frame[1]].RS485)
                Columns[frame[1]].Handle(frame, 1, reply);
        }

        private static void SendTo(Socket s, byte[] bytes, EndPoint to)
        {
            try
            {
                s.SendTo(bytes, to);
            }
            catch (ObjectDisposedException)
            {
            }
            catch (SocketException)
            {
            }
        }

        private void Listen(IPAddress address, int port, Action<byte[], EndPoint, Socket> handler)
        {
            Socket s = Exclusive();
            s.Bind(new IPEndPoint(address, port));
            lock (sockets)
                sockets.Add(s);
            Thread t = new Thread(() => Receive(s, handler)) { IsBackground = true, Name = IP + ":" + port };
            t.Start();
        }

        /// <summary>A UDP socket whose bind fails while another socket holds the address (Mono sets SO_REUSEADDR by default).</summary>
        internal static Socket Exclusive()
        {
            Socket s = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp);
            s.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, false);
            return s;
        }

        internal static void Receive(Socket s, Action<byte[], EndPoint, Socket> handler)
        {
            byte[] buffer = new byte[65536];
            while (true)
            {
                EndPoint from = new IPEndPoint(IPAddress.Any, 0);
                int n;
                try
                {
                    n = s.ReceiveFrom(buffer, ref from);
                }
                catch (SocketException ex)
                {
                    if (ex.SocketErrorCode == SocketError.ConnectionReset || ex.SocketErrorCode == SocketError.MessageSize)
                        continue;
                    return;
                }
                catch (ObjectDisposedException)
                {
                    return;
                }
                byte[] data = new byte[n];
                Array.Copy(buffer, data, n);
                try
                {
                    handler(data, from, s);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine("{0}: {1}", Thread.CurrentThread.Name, ex.Message);
                }
            }
        }
    }
}
