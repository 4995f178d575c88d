/*
 * Holds a device's MAC and IP address strings, set only by the constructor because both setters
 * are private.
 */
namespace IconyxCommunication
{
    public class DiscoDevice
    {
        public DiscoDevice(string macAddress, string ipAddress)
        {
            this.MacAddress = macAddress;
            this.IPAddress = ipAddress;
        }

        public string IPAddress { get; private set; }
        public string MacAddress { get; private set; }
    }
}
