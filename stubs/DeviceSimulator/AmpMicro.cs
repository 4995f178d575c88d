// Stand-in for an amplifier's microcontroller behind the serial bridge.
using System;

namespace DeviceSimulator
{
    public sealed class AmpMicro
    {
        public AmpMicro(string mac, string version, bool rate96)
        {
        }

        internal void Handle(byte[] frame, Action<byte[]> reply)
        {
        }
    }
}
