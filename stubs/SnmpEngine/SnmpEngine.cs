// Stand-in for the outside SNMP engine that SnmpLibrary.Snmp is written against
// (ManagerSession, ManagerItem, Universal, SnmpBER, Integer, OctetString): a small SNMPv1 manager,
// BER over UDP port 161, with GET, GETNEXT and SET, a timeout in milliseconds and retries.
// Decoded values: INTEGER -> Integer, OCTET STRING -> OctetString, IpAddress -> byte[4],
// Counter/Gauge/TimeTicks -> uint, Counter64 -> ulong, OBJECT IDENTIFIER -> uint[],
// a varbind -> SnmpBER[] { oid, value }.
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;

namespace SnmpLibrary
{
    /// <summary>An SNMP value: its BER tag and its decoded form.</summary>
    public class Universal
    {
        internal byte tag;
        internal object value;

        public Universal(int v) : this(Ber.Int, new Integer(v)) { }

        public Universal(string v) : this(Ber.Octets, new OctetString(Encoding.UTF8.GetBytes(v))) { }

        internal Universal(byte tag, object value)
        {
            this.tag = tag;
            this.value = value;
        }

        public object Value { get { return value; } }

        public override string ToString()
        {
            if (value is byte[] && tag == Ber.IpAddress)
                return new IPAddress((byte[])value).ToString();
            if (value is uint[])
                return string.Join(".", Array.ConvertAll((uint[])value, x => x.ToString()));
            if (value is Universal[])
                return string.Join(" ", Array.ConvertAll((Universal[])value, x => x.ToString()));
            return value == null ? "" : value.ToString();
        }
    }

    /// <summary>
    /// A value that came off the wire, or raw bytes to send: 4 bytes go as an IpAddress, any
    /// other length as an OCTET STRING.
    /// </summary>
    public class SnmpBER : Universal
    {
        public SnmpBER(byte[] raw)
            : base(raw.Length == 4 ? Ber.IpAddress : Ber.Octets, raw.Length == 4 ? (object)raw : new OctetString(raw)) { }

        internal SnmpBER(byte tag, object value) : base(tag, value) { }
    }

    public class Integer
    {
        private readonly int v;
        public Integer(int v) { this.v = v; }
        public static explicit operator int(Integer i) { return i.v; }
        public override string ToString() { return v.ToString(); }
    }

    public class OctetString
    {
        public byte[] octVal;
        public OctetString(byte[] octets) { octVal = octets; }
        public static explicit operator string(OctetString o) { return o.ToString(); }
        public override string ToString() { return Encoding.UTF8.GetString(octVal); }
    }

    /// <summary>One agent, one community. Close releases the socket; a later request opens a new one.</summary>
    public class ManagerSession
    {
        private readonly string agent;
        private readonly byte[] community;
        private readonly int timeout;
        private readonly uint retries;
        private UdpClient udp;
        private int requestId = new Random().Next(1, 1 << 20);

        public ManagerSession(string agent, string community, uint timeout, uint retries)
        {
            this.agent = agent;
            this.community = Encoding.ASCII.GetBytes(community);
            this.timeout = timeout == 0 ? 1000 : (int)timeout;
            this.retries = retries;
        }

        public void Close()
        {
            lock (this)
            {
                if (udp != null)
                    udp.Close();
                udp = null;
            }
        }

        public Universal VarBind(uint[] oid)
        {
            return VarBind(oid, new Universal(Ber.Null, null));
        }

        public Universal VarBind(uint[] oid, Universal value)
        {
            return new Universal(Ber.Sequence, new Universal[] { new Universal(Ber.Oid, oid), value });
        }

        public Universal[] Get(Universal[] varbinds)
        {
            return Check(Request(Ber.GetRequest, varbinds));
        }

        public Universal[] Set(Universal[] varbinds)
        {
            return Check(Request(Ber.SetRequest, varbinds));
        }

        /// <summary>Replaces varbind with the next one in the agent's MIB; false at the end or on no answer.</summary>
        public bool GetNext(ref Universal varbind)
        {
            Response r;
            try { r = Request(Ber.GetNextRequest, new[] { varbind }); }
            catch (TimeoutException) { return false; }
            if (r.ErrorStatus != 0 || r.VarBinds.Length == 0)
                return false;
            varbind = r.VarBinds[0];
            return true;
        }

        private static Universal[] Check(Response r)
        {
            if (r.ErrorStatus != 0)
                throw new SnmpErrorException(r.ErrorStatus, r.ErrorIndex);
            return r.VarBinds;
        }

        internal sealed class Response
        {
            public int ErrorStatus, ErrorIndex;
            public SnmpBER[] VarBinds;
        }

        private Response Request(byte pduType, Universal[] varbinds)
        {
            lock (this)
            {
                int id = ++requestId;
                byte[] message = Ber.Encode(new Universal(Ber.Sequence, new Universal[] {
                    new Universal(0), new Universal(Ber.Octets, new OctetString(community)),
                    new Universal(pduType, new Universal[] {
                        new Universal(id), new Universal(0), new Universal(0),
                        new Universal(Ber.Sequence, varbinds) }) }));
                IPEndPoint target = new IPEndPoint(IPAddress.Parse(agent), 161);
                if (udp == null)
                    udp = new UdpClient(new IPEndPoint(IPAddress.Any, 0));
                for (uint attempt = 0; attempt <= retries; attempt++)
                {
                    udp.Send(message, message.Length, target);
                    DateTime deadline = DateTime.UtcNow.AddMilliseconds(timeout);
                    while (true)
                    {
                        int left = (int)(deadline - DateTime.UtcNow).TotalMilliseconds;
                        if (left <= 0 || !udp.Client.Poll(left * 1000, SelectMode.SelectRead))
                            break;
                        IPEndPoint from = null;
                        byte[] reply;
                        try { reply = udp.Receive(ref from); }
                        catch (SocketException) { continue; } // ICMP port unreachable from an earlier send
                        Response r = Parse(reply, id);
                        if (r != null && from.Address.Equals(target.Address))
                            return r;
                    }
                }
                throw new TimeoutException("No SNMP response from " + agent);
            }
        }

        /// <summary>Decodes a GetResponse; null if it is not the answer to request id.</summary>
        private static Response Parse(byte[] data, int id)
        {
            try
            {
                int pos = 0;
                SnmpBER msg = Ber.Decode(data, ref pos);
                SnmpBER[] parts = (SnmpBER[])msg.Value;
                if (parts[2].tag != Ber.GetResponse)
                    return null;
                SnmpBER[] pdu = (SnmpBER[])parts[2].Value;
                if ((int)(Integer)pdu[0].Value != id)
                    return null;
                return new Response
                {
                    ErrorStatus = (int)(Integer)pdu[1].Value,
                    ErrorIndex = (int)(Integer)pdu[2].Value,
                    VarBinds = (SnmpBER[])pdu[3].Value
                };
            }
            catch (Exception)
            {
                return null; // not an SNMP message
            }
        }
    }

    /// <summary>One OID of a session: reading Value sends a GET, assigning it sends a SET.</summary>
    public class ManagerItem
    {
        private readonly ManagerSession session;
        private readonly uint[] oid;
        public bool setOK;

        public ManagerItem(ManagerSession session, uint[] oid)
        {
            this.session = session;
            this.oid = oid;
        }

        public Universal Value
        {
            get { return ((SnmpBER[])session.Get(new[] { session.VarBind(oid) })[0].Value)[1]; }
            set
            {
                try
                {
                    session.Set(new[] { session.VarBind(oid, value) });
                    setOK = true;
                }
                catch (Exception)
                {
                    setOK = false;
                }
            }
        }
    }

    /// <summary>The agent answered with an error status (1 tooBig, 2 noSuchName, 3 badValue, 4 readOnly, 5 genErr).</summary>
    public class SnmpErrorException : Exception
    {
        public SnmpErrorException(int status, int index)
            : base("SNMP error status " + status + " at varbind " + index) { }
    }

    /// <summary>BER encoding and decoding of the SNMPv1 types.</summary>
    internal static class Ber
    {
        public const byte Int = 0x02, Octets = 0x04, Null = 0x05, Oid = 0x06, Sequence = 0x30,
            IpAddress = 0x40, Counter = 0x41, Gauge = 0x42, TimeTicks = 0x43, Opaque = 0x44, Counter64 = 0x46,
            GetRequest = 0xA0, GetNextRequest = 0xA1, GetResponse = 0xA2, SetRequest = 0xA3;

        public static byte[] Encode(Universal u)
        {
            List<byte> body = new List<byte>();
            object v = u.value;
            if (v is Universal[])
                foreach (Universal child in (Universal[])v)
                    body.AddRange(Encode(child));
            else if (v is Integer)
                body.AddRange(Signed((int)(Integer)v));
            else if (v is OctetString)
                body.AddRange(((OctetString)v).octVal);
            else if (v is byte[])
                body.AddRange((byte[])v);
            else if (v is uint[])
                body.AddRange(EncodeOid((uint[])v));
            else if (v is uint)
                body.AddRange(Unsigned((uint)v));
            else if (v is ulong)
                body.AddRange(Unsigned((ulong)v));
            List<byte> result = new List<byte> { u.tag };
            result.AddRange(Length(body.Count));
            result.AddRange(body);
            return result.ToArray();
        }

        public static SnmpBER Decode(byte[] data, ref int pos)
        {
            byte tag = data[pos++];
            int len = data[pos++];
            if ((len & 0x80) != 0)
            {
                int n = len & 0x7F;
                len = 0;
                for (int i = 0; i < n; i++)
                    len = (len << 8) | data[pos++];
            }
            int end = pos + len;
            if (end > data.Length)
                throw new FormatException("BER length beyond the data");
            object value;
            if (tag == Sequence || (tag >= GetRequest && tag <= SetRequest))
            {
                List<SnmpBER> children = new List<SnmpBER>();
                while (pos < end)
                    children.Add(Decode(data, ref pos));
                value = children.ToArray();
            }
            else
            {
                byte[] content = new byte[len];
                Array.Copy(data, pos, content, 0, len);
                switch (tag)
                {
                    case Int:
                        long s = len > 0 && (content[0] & 0x80) != 0 ? -1 : 0;
                        foreach (byte b in content) s = (s << 8) | b;
                        value = new Integer((int)s);
                        break;
                    case Octets: value = new OctetString(content); break;
                    case Oid: value = DecodeOid(content); break;
                    case Counter: case Gauge: case TimeTicks: value = (uint)ToUnsigned(content); break;
                    case Counter64: value = ToUnsigned(content); break;
                    case Null: value = null; break;
                    default: value = content; break; // IpAddress, Opaque
                }
                pos = end;
            }
            return new SnmpBER(tag, value);
        }

        private static IEnumerable<byte> Length(int len)
        {
            if (len < 0x80)
                return new[] { (byte)len };
            if (len < 0x100)
                return new byte[] { 0x81, (byte)len };
            return new byte[] { 0x82, (byte)(len >> 8), (byte)len };
        }

        private static byte[] Signed(int v)
        {
            List<byte> b = new List<byte>(BitConverter.GetBytes(v));
            b.Reverse();
            while (b.Count > 1 && ((b[0] == 0 && (b[1] & 0x80) == 0) || (b[0] == 0xFF && (b[1] & 0x80) != 0)))
                b.RemoveAt(0);
            return b.ToArray();
        }

        private static byte[] Unsigned(ulong v)
        {
            List<byte> b = new List<byte>();
            do { b.Insert(0, (byte)v); v >>= 8; } while (v != 0);
            if ((b[0] & 0x80) != 0)
                b.Insert(0, 0);
            return b.ToArray();
        }

        private static ulong ToUnsigned(byte[] content)
        {
            ulong v = 0;
            foreach (byte b in content) v = (v << 8) | b;
            return v;
        }

        private static byte[] EncodeOid(uint[] oid)
        {
            List<byte> b = new List<byte>();
            if (oid.Length < 2)
                throw new ArgumentException("An OID has at least two sub-identifiers");
            List<uint> subs = new List<uint> { oid[0] * 40 + oid[1] };
            for (int i = 2; i < oid.Length; i++)
                subs.Add(oid[i]);
            foreach (uint sub in subs)
            {
                List<byte> chunk = new List<byte> { (byte)(sub & 0x7F) };
                for (uint rest = sub >> 7; rest != 0; rest >>= 7)
                    chunk.Insert(0, (byte)(0x80 | (rest & 0x7F)));
                b.AddRange(chunk);
            }
            return b.ToArray();
        }

        private static uint[] DecodeOid(byte[] content)
        {
            List<uint> subs = new List<uint>();
            uint acc = 0;
            foreach (byte b in content)
            {
                acc = (acc << 7) | (uint)(b & 0x7F);
                if ((b & 0x80) == 0)
                {
                    if (subs.Count == 0)
                    {
                        uint first = Math.Min(acc / 40, 2);
                        subs.Add(first);
                        subs.Add(acc - first * 40);
                    }
                    else
                        subs.Add(acc);
                    acc = 0;
                }
            }
            return subs.ToArray();
        }
    }
}
