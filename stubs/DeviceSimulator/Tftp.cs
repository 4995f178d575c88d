// Stand-in for a device's TFTP server (RFC 1350, UDP 69): serves the DSP image parts s01..s19 and
// stores the parts that are put.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace DeviceSimulator
{
    public sealed class Tftp
    {
        private const int Rrq = 1, Wrq = 2, Data = 3, Ack = 4, Error = 5, Block = 512, Tries = 5;

        private readonly Dictionary<string, byte[]> files = new Dictionary<string, byte[]>(StringComparer.OrdinalIgnoreCase);

        /// <summary>
        /// The image parts: boot and header parts s01-s03, and two banks for each of the two DSP
        /// images (s12/s13 or s14/s15, s16/s17 or s18/s19), of which one is written and the other
        /// erased (all FF). The written parts hold the device description over and over.
        /// </summary>
        public Tftp(string content)
        {
            byte[] text = Encoding.ASCII.GetBytes(content + "\0");
            for (int n = 1; n <= 19; n++)
            {
                bool written = n <= 3 || n == 12 || n == 13 || n == 16 || n == 17;
                byte[] part = new byte[n == 1 ? 0x4000 : n < 12 ? 0x2000 : 0x20000];
                for (int i = 0; i < part.Length; i++)
                    part[i] = written ? text[i % text.Length] : (byte)0xFF;
                if (n <= 3 || n >= 12)
                    files[string.Format("s{0:00}", n)] = part;
            }
        }

        /// <summary>Called with each part that is put or set.</summary>
        public Action<string, byte[]> Stored;

        public byte[] this[string name]
        {
            get { lock (files) { byte[] f; return files.TryGetValue(name, out f) ? f : null; } }
            set { lock (files) files[name] = value; if (Stored != null) Stored(name, value); }
        }

        internal void Handle(byte[] request, EndPoint from, IPAddress local)
        {
            if (request.Length < 4 || request[0] != 0 || (request[1] != Rrq && request[1] != Wrq))
                return;
            // Only the file name is read; the mode string after it is ignored, so every transfer
            // moves the bytes unchanged, as in octet mode. In TFTP's netascii mode, line ends are
            // converted.
            string name = Encoding.ASCII.GetString(request, 2, request.Length - 2).Split('\0')[0];
            int op = request[1];
            new Thread(() =>
            {
                using (Socket s = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp))
                {
                    s.Bind(new IPEndPoint(local, 0));
                    s.ReceiveTimeout = 1000;
                    if (op == Rrq)
                        Send(s, from, name);
                    else
                        Receive(s, from, name);
                }
            }) { IsBackground = true }.Start();
        }

        private void Send(Socket s, EndPoint peer, string name)
        {
            byte[] file = this[name];
            if (file == null)
            {
                byte[] msg = Encoding.ASCII.GetBytes("File not found\0");
                s.SendTo(new byte[] { 0, Error, 0, 1 }.Concat(msg).ToArray(), peer);
                return;
            }
            for (int block = 1; ; block++)
            {
                int offset = (block - 1) * Block;
                int count = Math.Max(0, Math.Min(Block, file.Length - offset));
                byte[] packet = new byte[4 + count];
                packet[1] = Data;
                packet[2] = (byte)(block >> 8);
                packet[3] = (byte)block;
                Array.Copy(file, offset, packet, 4, count);
                if (!Exchange(s, peer, packet, reply => reply.Length >= 4 && reply[1] == Ack && (reply[2] << 8 | reply[3]) == (block & 0xFFFF)))
                    return;
                if (count < Block)
                    return;
            }
        }

        private void Receive(Socket s, EndPoint peer, string name)
        {
            List<byte> file = new List<byte>();
            byte[] ack = { 0, Ack, 0, 0 };
            for (int block = 1; ; block++)
            {
                byte[] data = null;
                if (!Exchange(s, peer, ack, reply =>
                {
                    bool ok = reply.Length >= 4 && reply[1] == Data && (reply[2] << 8 | reply[3]) == (block & 0xFFFF);
                    if (ok) data = reply;
                    return ok;
                }))
                    return;
                file.AddRange(data.Skip(4));
                ack = new byte[] { 0, Ack, data[2], data[3] };
                if (data.Length - 4 < Block)
                {
                    this[name] = file.ToArray();
                    s.SendTo(ack, peer);
                    return;
                }
            }
        }

        /// <summary>Sends packet until a reply from peer passes accept, up to Tries times.</summary>
        private static bool Exchange(Socket s, EndPoint peer, byte[] packet, Func<byte[], bool> accept)
        {
            byte[] buffer = new byte[Block + 4];
            for (int t = 0; t < Tries; t++)
            {
                s.SendTo(packet, peer);
                DateTime until = DateTime.Now.AddSeconds(1);
                while (DateTime.Now < until)
                {
                    EndPoint from = new IPEndPoint(IPAddress.Any, 0);
                    int n;
                    try
                    {
                        n = s.ReceiveFrom(buffer, ref from);
                    }
                    catch (SocketException)
                    {
                        break;
                    }
                    // A datagram from any other address or port is dropped silently. A TFTP host
                    // instead answers such a datagram with an error packet for an unknown transfer
                    // ID.
                    if (!from.Equals(peer))
                        continue;
                    // An ERROR packet from the peer fails both accept checks and is ignored, so
                    // the transfer keeps resending until Tries run out. In TFTP, an error packet
                    // ends the transfer at once.
                    if (accept(buffer.Take(n).ToArray()))
                        return true;
                }
            }
            return false;
        }
    }
}
