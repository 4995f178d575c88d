// Stand-in for the outside CalriLix.PAPoller2 library (SNMP poller): reads OIDs through SnmpLibrary.
namespace CalriLix.PAPoller2
{
    public class Variable
    {
        public bool valid;
        public string value = "";
    }

    public class Manager
    {
        public int timeout = 1000;
        public void start() { }
        public void stop() { }
        public Variable get(string ip, string oid) { return new Variable(); }
    }
}
