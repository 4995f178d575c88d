// Stand-in for the outside CalriLix.PAPoller2 library (SNMP poller of the devices' agents):
// Manager with timeout (ms), start, stop and get(ip, oid) -> Variable, reading through SnmpLibrary.Snmp.
using SnmpLibrary;

namespace CalriLix.PAPoller2
{
    /// <summary>A polled value: valid is false when the agent did not answer or the poller is stopped.</summary>
    public class Variable
    {
        public bool valid;
        public string value = "";
    }

    public class Manager
    {
        public int timeout = 1000;
        private volatile bool running;

        public void start() { running = true; }

        public void stop() { running = false; }

        /// <summary>Reads one OID from the agent at ip (community "private", two retries).</summary>
        public Variable get(string ip, string oid)
        {
            Variable result = new Variable();
            if (!running)
                return result;
            try
            {
                Snmp snmp = new Snmp { Agent = ip, Timeout = (uint)timeout, Retries = 2 };
                result.value = snmp.GetString(oid, false);
                result.valid = true;
            }
            catch (System.Exception)
            {
                // no answer or an error status: not valid
            }
            return result;
        }
    }
}
