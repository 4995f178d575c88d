// Stand-in for the outside CalriLix.PACNDisco library (network device discovery).
namespace CalriLix.PACNDisco
{
    public class StringVector
    {
        private readonly string[] items;
        internal StringVector(string[] items) { this.items = items; }
        public int length { get { return items.Length; } }
        public string at(int i) { return items[i]; }
    }

    public class Device
    {
        public bool valid;
        public string mac = "";
        public string ip = "";
        public int age;
    }

    public class Adapter
    {
        public string ip = "127.0.0.1";
        public Device device_first() { return new Device(); }
        public Device device_next(Device d) { return new Device(); }
        public Device device_get(string mac) { return new Device(); }
    }

    public class Manager
    {
        public StringVector adapters { get { return new StringVector(new[] { "lo" }); } }
        public Adapter adapter_get(string name) { return new Adapter(); }
    }
}
