/*
 * Wraps a CalriLix.PAPoller2 Manager: it starts the manager on construction, stops it on request
 * and fetches single values from a device IP. Get sets the timeout to 30 for one call and then
 * restores the previous value. An invalid reply comes back as an empty string.
 */
namespace IconyxCommunication
{
    using CalriLix.PAPoller2;

    internal sealed class Poller
    {
        private readonly CalriLix.PAPoller2.Manager manager;

        public Poller(CalriLix.PAPoller2.Manager newManager)
        {
            if (newManager != null)
            {
                this.manager = newManager;
                this.manager.start();
            }
        }

        public string Get(string ipAddress, string OID)
        {
            int timeout = this.manager.timeout;
            this.manager.timeout = 30;
            CalriLix.PAPoller2.Variable reply = this.manager.get(ipAddress, OID);
            this.manager.timeout = timeout;
            return (reply.valid ? reply.value : "");
        }

        public void Stop()
        {
            this.manager.stop();
        }
    }
}
