// Stand-in for the microcontroller of one Iconyx column.
using System;

namespace DeviceSimulator
{
    public sealed class IconyxColumn
    {
        public bool RS485;

        public IconyxColumn(byte column, byte[] mac, string version, bool live)
        {
        }

        internal void Handle(byte[] frame, int idLength, Action<byte[]> reply)
        {
        }
    }
}
