// Stand-in for the outside SNMP engine that SnmpLibrary.Snmp is written against
// (ManagerSession, ManagerItem, Universal, SnmpBER, Integer, OctetString): a small SNMPv1 manager.
using System;

namespace SnmpLibrary
{
    public class Universal
    {
        internal object value;
        public Universal(int v) { value = new Integer(v); }
        public Universal(string v) { value = new OctetString(System.Text.Encoding.ASCII.GetBytes(v)); }
        internal Universal() { }
        public object Value { get { return value; } }
    }

    public class SnmpBER : Universal
    {
        public SnmpBER(byte[] raw) { value = raw; }
    }

    public class Integer
    {
        private readonly int v;
        public Integer(int v) { this.v = v; }
        public static explicit operator int(Integer i) { return i.v; }
    }

    public class OctetString
    {
        public byte[] octVal;
        public OctetString(byte[] b) { octVal = b; }
        public static explicit operator string(OctetString o) { return System.Text.Encoding.ASCII.GetString(o.octVal); }
    }

    public class ManagerSession
    {
        public ManagerSession(string agent, string community, uint timeout, uint retries) { }
        public void Close() { }
        public Universal VarBind(uint[] oid) { throw new NotImplementedException(); }
        public Universal VarBind(uint[] oid, Universal value) { throw new NotImplementedException(); }
        public Universal[] Get(Universal[] varbinds) { throw new NotImplementedException(); }
        public Universal[] Set(Universal[] varbinds) { throw new NotImplementedException(); }
        public bool GetNext(ref Universal varbind) { throw new NotImplementedException(); }
    }

    public class ManagerItem
    {
        public bool setOK;
        public ManagerItem(ManagerSession session, uint[] oid) { }
        public Universal Value { get { throw new NotImplementedException(); } set { throw new NotImplementedException(); } }
    }
}
