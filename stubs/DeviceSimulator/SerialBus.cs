// Stand-in for the RS-485 bus of the Iconyx columns, on one end of a pty pair.
using System.Collections.Generic;

namespace DeviceSimulator
{
    internal sealed class SerialBus
    {
        public SerialBus(string path, IEnumerable<IconyxColumn> columns)
        {
        }

        public void Close()
        {
        }
    }
}
