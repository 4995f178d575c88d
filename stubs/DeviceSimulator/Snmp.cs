// Stand-in for the SNMPv1 agent of a networked device (UDP 161, community "private"). Values are
// stored per OID as the BER type and content last written, so a SET is read back by a GET.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace DeviceSimulator
{
    /// <summary>A stored value: its BER tag and content bytes.</summary>
    public sealed class SnmpValue
    {
        public const byte Integer = 0x02, OctetString = 0x04, Null = 0x05, ObjectId = 0x06, Sequence = 0x30, IpAddress = 0x40;

        public byte Tag;
        public byte[] Content;

        public SnmpValue(byte tag, byte[] content)
        {
            Tag = tag;
            Content = content;
        }

        public static SnmpValue Int(long value) { return new SnmpValue(Integer, Ber.IntContent(value)); }
        public static SnmpValue Text(string value) { return new SnmpValue(OctetString, Encoding.ASCII.GetBytes(value)); }
        public static SnmpValue Ip(string dotted) { return new SnmpValue(IpAddress, dotted.Split('.').Select(byte.Parse).ToArray()); }

        /// <summary>The value as text: a number, a string, or a dotted address.</summary>
        public override string ToString()
        {
            switch (Tag)
            {
                case Integer: return Ber.ToInt(Content).ToString();
                case OctetString: return Encoding.ASCII.GetString(Content);
                case IpAddress: return string.Join(".", Content.Select(b => b.ToString()).ToArray());
                default: return BitConverter.ToString(Content);
            }
        }
    }

    /// <summary>Minimal BER encoding and decoding for SNMPv1 messages.</summary>
    internal static class Ber
    {
        public static byte[] Tlv(byte tag, byte[] content)
        {
            List<byte> b = new List<byte> { tag };
            int n = content.Length;
            if (n < 0x80)
                b.Add((byte)n);
            else if (n < 0x100)
                b.AddRange(new byte[] { 0x81, (byte)n });
            else
                b.AddRange(new byte[] { 0x82, (byte)(n >> 8), (byte)n });
            b.AddRange(content);
            return b.ToArray();
        }

        public static byte[] Seq(byte tag, params byte[][] items)
        {
            return Tlv(tag, items.SelectMany(x => x).ToArray());
        }

        /// <summary>Reads one TLV at pos, returns its tag and content and moves pos past it.</summary>
        public static byte Read(byte[] data, ref int pos, out byte[] content)
        {
            byte tag = data[pos++];
            int len = data[pos++];
            if (len >= 0x80)
            {
                int count = len & 0x7f;
                len = 0;
                for (int i = 0; i < count; i++)
                    len = (len << 8) | data[pos++];
            }
            content = new byte[len];
            Array.Copy(data, pos, content, 0, len);
            pos += len;
            return tag;
        }

        public static byte[] IntContent(long value)
        {
            List<byte> b = new List<byte>();
            do
            {
                b.Insert(0, (byte)value);
                value >>= 8;
            } while (!((value == 0 && (b[0] & 0x80) == 0) || (value == -1 && (b[0] & 0x80) != 0)));
            return b.ToArray();
        }

        public static long ToInt(byte[] content)
        {
            long v = content.Length > 0 && (content[0] & 0x80) != 0 ? -1 : 0;
            foreach (byte b in content)
                v = (v << 8) | b;
            return v;
        }

        public static byte[] OidContent(uint[] arcs)
        {
            List<byte> b = new List<byte> { (byte)(arcs[0] * 40 + arcs[1]) };
            for (int i = 2; i < arcs.Length; i++)
            {
                uint a = arcs[i];
                List<byte> part = new List<byte> { (byte)(a & 0x7f) };
                for (a >>= 7; a > 0; a >>= 7)
                    part.Insert(0, (byte)(0x80 | (a & 0x7f)));
                b.AddRange(part);
            }
            return b.ToArray();
        }

        public static uint[] ToOid(byte[] content)
        {
            List<uint> arcs = new List<uint> { (uint)(content[0] / 40), (uint)(content[0] % 40) };
            uint v = 0;
            for (int i = 1; i < content.Length; i++)
            {
                v = (v << 7) | (uint)(content[i] & 0x7f);
                if ((content[i] & 0x80) == 0)
                {
                    arcs.Add(v);
                    v = 0;
                }
            }
            return arcs.ToArray();
        }

        public static uint[] ParseOid(string oid)
        {
            return oid.Trim('.').Split('.').Select(uint.Parse).ToArray();
        }

        public static string OidText(uint[] oid)
        {
            return string.Join(".", oid.Select(a => a.ToString()).ToArray());
        }
    }

    /// <summary>Orders OIDs arc by arc, as GETNEXT walks them.</summary>
    internal sealed class OidComparer : IComparer<uint[]>
    {
        public int Compare(uint[] x, uint[] y)
        {
            for (int i = 0; i < Math.Min(x.Length, y.Length); i++)
                if (x[i] != y[i])
                    return x[i].CompareTo(y[i]);
            return x.Length.CompareTo(y.Length);
        }
    }

    /// <summary>
    /// The agent of one device: a table of values keyed by OID. Objects under the enterprise
    /// 1.3.6.1.4.1.2680 that were never written read as INTEGER 0 (DSP registers and the like);
    /// any other unknown OID answers noSuchName.
    /// </summary>
    public sealed class SnmpAgent
    {
        public const string Community = "private";
        public const string Enterprise = "1.3.6.1.4.1.2680";
        public const string SysDescr = "1.3.6.1.2.1.1.1.0", SysName = "1.3.6.1.2.1.1.5.0", SysLocation = "1.3.6.1.2.1.1.6.0";
        public const string FlashWrite = "1.3.6.1.4.1.2680.1.1.2.8.0";
        public const string LatencyWrite = "1.3.6.1.4.1.2680.1.1.3.6.1.0", LatencyRead = "1.3.6.1.4.1.2680.1.1.3.6.2.0";

        private const int NoError = 0, NoSuchName = 2, BadValue = 3, ReadOnly = 4;
        private static readonly uint[] enterprise = Ber.ParseOid(Enterprise);

        private readonly SortedDictionary<uint[], SnmpValue> table = new SortedDictionary<uint[], SnmpValue>(new OidComparer());

        /// <summary>Raised after a SET has stored its values, with the OIDs written.</summary>
        public event Action<string[]> Written;

        public SnmpValue this[string oid]
        {
            get
            {
                lock (table)
                {
                    SnmpValue v;
                    uint[] key = Ber.ParseOid(oid);
                    if (table.TryGetValue(key, out v))
                        return v;
                    return IsEnterprise(key) ? SnmpValue.Int(0) : null;
                }
            }
            set
            {
                lock (table)
                    table[Ber.ParseOid(oid)] = value;
            }
        }

        private static bool IsEnterprise(uint[] oid)
        {
            return oid.Length > enterprise.Length && enterprise.SequenceEqual(oid.Take(enterprise.Length));
        }

        /// <summary>Answers one request datagram; null when it is not a valid request for this community.</summary>
        public byte[] Handle(byte[] request)
        {
            try
            {
                int pos = 0;
                byte[] message, content;
                if (Ber.Read(request, ref pos, out message) != SnmpValue.Sequence)
                    return null;
                pos = 0;
                Ber.Read(message, ref pos, out content);
                // Any version number is accepted and echoed back in the response, whereas an
                // SNMPv1 agent drops a message whose version field is not 0.
                long version = Ber.ToInt(content);
                Ber.Read(message, ref pos, out content);
                if (Encoding.ASCII.GetString(content) != Community)
                    return null;
                byte[] pdu;
                byte pduType = Ber.Read(message, ref pos, out pdu);
                if (pduType != 0xA0 && pduType != 0xA1 && pduType != 0xA3)
                    return null;

                pos = 0;
                byte[] requestId, varbindList;
                Ber.Read(pdu, ref pos, out requestId);
                Ber.Read(pdu, ref pos, out content);
                Ber.Read(pdu, ref pos, out content);
                Ber.Read(pdu, ref pos, out varbindList);

                List<KeyValuePair<uint[], SnmpValue>> binds = new List<KeyValuePair<uint[], SnmpValue>>();
                for (pos = 0; pos < varbindList.Length;)
                {
                    byte[] vb, oid, value;
                    Ber.Read(varbindList, ref pos, out vb);
                    int p = 0;
                    Ber.Read(vb, ref p, out oid);
                    byte tag = Ber.Read(vb, ref p, out value);
                    binds.Add(new KeyValuePair<uint[], SnmpValue>(Ber.ToOid(oid), new SnmpValue(tag, value)));
                }

                int error = NoError, errorIndex = 0;
                List<KeyValuePair<uint[], SnmpValue>> answers;
                lock (table)
                {
                    answers = Process(pduType, binds, out error, out errorIndex);
                }
                if (error == NoError && pduType == 0xA3 && Written != null)
                    Written(binds.Select(b => Ber.OidText(b.Key)).ToArray());

                byte[][] vbs = answers.Select(a => Ber.Seq(SnmpValue.Sequence,
                    Ber.Tlv(SnmpValue.ObjectId, Ber.OidContent(a.Key)), Ber.Tlv(a.Value.Tag, a.Value.Content))).ToArray();
                return Ber.Seq(SnmpValue.Sequence,
                    Ber.Tlv(SnmpValue.Integer, Ber.IntContent(version)),
                    Ber.Tlv(SnmpValue.OctetString, Encoding.ASCII.GetBytes(Community)),
                    Ber.Seq(0xA2,
                        Ber.Tlv(SnmpValue.Integer, requestId),
                        Ber.Tlv(SnmpValue.Integer, Ber.IntContent(error)),
                        Ber.Tlv(SnmpValue.Integer, Ber.IntContent(errorIndex)),
                        Ber.Seq(SnmpValue.Sequence, vbs)));
            }
            catch (Exception)
            {
                return null;
            }
        }

        private List<KeyValuePair<uint[], SnmpValue>> Process(byte pduType, List<KeyValuePair<uint[], SnmpValue>> binds, out int error, out int errorIndex)
        {
            error = NoError;
            errorIndex = 0;
            List<KeyValuePair<uint[], SnmpValue>> answers = new List<KeyValuePair<uint[], SnmpValue>>();
            for (int i = 0; i < binds.Count && error == NoError; i++)
            {
                uint[] oid = binds[i].Key;
                SnmpValue v;
                switch (pduType)
                {
                    case 0xA0:
                        if (!table.TryGetValue(oid, out v))
                            v = IsEnterprise(oid) ? SnmpValue.Int(0) : null;
                        if (v == null)
                            error = NoSuchName;
                        answers.Add(new KeyValuePair<uint[], SnmpValue>(oid, v));
                        break;
                    case 0xA1:
                        KeyValuePair<uint[], SnmpValue> next = table.FirstOrDefault(e => table.Comparer.Compare(e.Key, oid) > 0);
                        if (next.Key == null)
                            error = NoSuchName;
                        answers.Add(next.Key == null ? binds[i] : next);
                        break;
                    default:
                        // Here any OID except sysDescr can be set, even one a GET would answer
                        // with noSuchName, and only a NULL value is refused; every other type is
                        // stored as sent. An SNMPv1 agent answers noSuchName for an object it does
                        // not offer for set, and badValue for a value whose type does not fit the
                        // object.
                        if (Ber.OidText(oid) == SysDescr)
                            error = ReadOnly;
                        else if (binds[i].Value.Tag == SnmpValue.Null)
                            error = BadValue;
                        answers.Add(binds[i]);
                        break;
                }
                if (error != NoError)
                    errorIndex = i + 1;
            }
            if (error != NoError)
                return binds;
            if (pduType == 0xA3)
                foreach (KeyValuePair<uint[], SnmpValue> b in binds)
                    table[b.Key] = b.Value;
            return answers;
        }
    }
}
