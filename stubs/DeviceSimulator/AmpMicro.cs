// Stand-in for an amplifier's microcontroller behind the serial bridge: frames "AA addr data CC"
// and bootloader frames "55 addr data checksum". It keeps what is written, so reads return it; after a
// bootloader update it reports the version that the flashed application carries as text.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading.Tasks;

namespace DeviceSimulator
{
    public sealed class AmpMicro
    {
        private const byte Head = 0xAA, Foot = 0xCC, HeadBL = 0x55;

        public readonly bool[] Mutes = new bool[3];
        public bool Power = true, Pad, Led, Wink, FaultRelay, FaultRelayDefault;
        /// <summary>Alarm line reply code: D2 not connected, D3 high, D4 low.</summary>
        public byte Alarm = 0xD2;
        public int SampleRate;
        public byte DataMode, XlrMode, Revision, DacVolume, SavedDacVolume;
        public string Password = "", SerialNumber, Version, BootloaderVersion = "v1.00";
        public ushort DelayRight, DelayLeft, SavedDelayRight, SavedDelayLeft;
        public readonly string[] Groups = { "", "", "", "" };
        /// <summary>Raw reading of the temperature sensor (10-bit ADC).</summary>
        public int Temperature = 233;
        public bool BootLoader;
        /// <summary>Application flash written by the bootloader: address to 16 bytes.</summary>
        public readonly SortedDictionary<int, byte[]> Flash = new SortedDictionary<int, byte[]>();
        private readonly string cobraNetMac;
        private bool erasedAll;

        public AmpMicro(string mac, string version, bool rate96)
        {
            cobraNetMac = mac;
            SerialNumber = mac.Substring(2);
            Version = version;
            SampleRate = rate96 ? 96000 : 48000;
        }

        internal void Handle(byte[] f, Action<byte[]> reply)
        {
            lock (this)
            {
                if (f[0] == HeadBL)
                    BootLoaderFrame(f, reply);
                else if (f[0] == Head && f[f.Length - 1] == Foot && f.Length >= 4)
                {
                    if (BootLoader)
                    {
                        if (f[1] == 0x04 && f[2] == 0xDD)
                            reply(Ack('C', 'P'));
                    }
                    else
                        Command(f, reply);
                }
            }
        }

        private static byte[] Frame(params byte[] body)
        {
            return new[] { Head }.Concat(body).Concat(new[] { Foot }).ToArray();
        }

        private static byte[] Ack(char a, char b)
        {
            return Frame(0x08, (byte)a, (byte)b);
        }

        private static byte[] Text(string s, int length, byte fill)
        {
            byte[] b = Enumerable.Repeat(fill, length).ToArray();
            byte[] t = Encoding.ASCII.GetBytes(s);
            Array.Copy(t, b, Math.Min(t.Length, length));
            return b;
        }

        private static string Field(byte[] f, int start, int length)
        {
            return new string(f.Skip(start).Take(length).TakeWhile(b => b != 0 && b != 0xFF).Select(b => (char)b).ToArray());
        }

        private static void Later(int ms, Action action)
        {
            Task.Delay(ms).ContinueWith(_ => action());
        }

        private void Command(byte[] f, Action<byte[]> reply)
        {
            byte a = f[1], d = f[2];
            switch (a)
            {
                case 0x01: // mutes
                    if (d >= 0xD0 && d <= 0xD5)
                    {
                        Mutes[(d - 0xD0) / 2] = (d & 1) == 0;
                        reply(Frame(0x05, 0, (byte)((d & 1) == 0 ? 0xA6 + (d - 0xD0) / 2 : 0xA9 + (d - 0xD0) / 2)));
                    }
                    else if (d == 0xD6 || d == 0xD7)
                    {
                        for (int i = 0; i < 3; i++) Mutes[i] = d == 0xD6;
                        reply(Frame(0x06, 0, (byte)(d == 0xD6 ? 0xAC : 0xAD)));
                    }
                    break;
                case 0x02: // LED, wink, alarm
                    if (d == 0xD7) Led = true;
                    else if (d == 0xD9) Led = false;
                    else if (d == 0xD8) Wink = !Wink;
                    else if (d == 0xDA) reply(Frame(0x11, 0, Alarm));
                    break;
                case 0x03: // power, or the delay chip values "03 rH rL lH lL"
                    if (f.Length == 7)
                    {
                        DelayRight = (ushort)(f[2] << 8 | f[3]);
                        DelayLeft = (ushort)(f[4] << 8 | f[5]);
                    }
                    else if (d >= 0xD9 && d <= 0xDB)
                    {
                        Power = d == 0xD9;
                        reply(Frame(0x02, 0, (byte)(Power ? 0xA0 : 0xA1)));
                    }
                    break;
                case 0x04: // sample rate, or start the bootloader
                    if (d == 0xDB || d == 0xDC)
                    {
                        SampleRate = d == 0xDB ? 48000 : 96000;
                        reply(Frame(0x04, 0, (byte)(d == 0xDB ? 0xA4 : 0xA5)));
                    }
                    else if (d == 0xDD)
                    {
                        BootLoader = true;
                        reply(Ack('C', 'P'));
                    }
                    break;
                case 0x05: // DAC volume fetch and save, data mode
                    if (d == 0xDD) reply(Frame(0x0E, 0, DacVolume));
                    else if (d == 0xDE) SavedDacVolume = DacVolume;
                    else DataMode = d;
                    break;
                case 0x06: // password
                    Password = Field(f, 2, Math.Min(14, f.Length - 3));
                    break;
                case 0x07: // pad, DSP reset, fault relay
                    if (d == 0xDE)
                    {
                        Pad = !Pad;
                        reply(Frame(0x11, 0, (byte)(Pad ? 0xBB : 0xBC)));
                    }
                    else if (d == 0xDF)
                        Later(1000, () => reply(Frame(0x0D, 0, 0xB7)));
                    else if (d == 0xE0 || d == 0xE1)
                    {
                        if (d == 0xE0) FaultRelay = !FaultRelay;
                        reply(Frame(0x12, (byte)(FaultRelay ? 1 : 2), (byte)(FaultRelayDefault ? 1 : 2)));
                    }
                    break;
                case 0x08: // serial number, password, delay chip values
                    if (d == 0xDE) reply(Frame(new byte[] { 0x09 }.Concat(Text(SerialNumber, 10, 0)).ToArray()));
                    else if (d == 0xDF) reply(Frame(new byte[] { 0x09 }.Concat(Text(Password, 14, 0)).ToArray()));
                    else if (d == 0xE0) reply(Frame(0x13, (byte)(DelayRight >> 8), (byte)DelayRight, (byte)(DelayLeft >> 8), (byte)DelayLeft));
                    else if (d == 0xE1)
                    {
                        SavedDelayRight = DelayRight;
                        SavedDelayLeft = DelayLeft;
                    }
                    break;
                case 0x09: // status, then the temperature
                    if (d == 0xE0)
                    {
                        reply(Frame(new byte[] { 0x0A, B(Mutes[0]), B(Mutes[1]), B(Mutes[2]), B(Power), B(Pad) }
                            .Concat(Text(Version, 5, 0x20)).Concat(Encoding.ASCII.GetBytes(cobraNetMac)).ToArray()));
                        reply(Frame(0x01, (byte)Temperature, (byte)(Temperature >> 8)));
                    }
                    break;
                case 0x0A: // groups: four 32-byte texts
                    for (int i = 0; i < 4; i++)
                        Groups[i] = Field(f, 2 + 32 * i, Math.Max(0, Math.Min(32, f.Length - 3 - 32 * i)));
                    break;
                case 0x0B:
                case 0x0C:
                    if (d == 0xE1 || d == 0xE2)
                    {
                        int g = a == 0x0B ? 0 : 2;
                        reply(Frame(new[] { a }.Concat(Text(Groups[g], 32, 0xFF)).Concat(Text(Groups[g + 1], 32, 0xFF)).ToArray()));
                    }
                    break;
                case 0x0D:
                    XlrMode = d;
                    break;
                case 0x0E:
                    Revision = d;
                    break;
                case 0x88:
                    DacVolume = d;
                    break;
            }
        }

        private static byte B(bool b)
        {
            return (byte)(b ? 1 : 0);
        }

        /// <summary>The version that an application image carries as text ("v1.42"), or null when it holds none.</summary>
        internal static string ImageVersion(IEnumerable<byte> image)
        {
            Match m = Regex.Match(Encoding.ASCII.GetString(image.ToArray()), @"v\d\.\d\d");
            return m.Success ? m.Value : null;
        }

        private void BootLoaderFrame(byte[] f, Action<byte[]> reply)
        {
            if (f.Length < 4)
                return;
            bool sumOk = f.Skip(1).Aggregate(0, (s, b) => s + b) % 256 == 0;
            byte a = f[1];
            if (a == 0x00)
            {
                reply(Frame(new byte[] { 0x08 }.Concat(Encoding.ASCII.GetBytes(BootloaderVersion)).ToArray()));
                return;
            }
            if (!BootLoader)
                return;
            if (!sumOk)
            {
                reply(Ack('C', 'F'));
                return;
            }
            switch (a)
            {
                case 0x02: // erase all (3A) or the application only (30); the flash takes a second
                    Flash.Clear();
                    erasedAll = f[2] == 0x3A;
                    if (erasedAll)
                        Password = "";
                    Later(1000, () => reply(Frame(0x06, (byte)'F', (byte)'P')));
                    break;
                case 0x03: // one record: address high, low, 16 data bytes
                    if (f.Length >= 21)
                        Flash[f[2] << 8 | f[3]] = f.Skip(4).Take(16).ToArray();
                    reply(Ack('C', 'P'));
                    reply(Frame(0x06, (byte)'F', (byte)'P'));
                    break;
                case 0x04: // jump to the application
                case 0x01: // stop
                    BootLoader = false;
                    Version = ImageVersion(Flash.Values.SelectMany(b => b)) ?? Version;
                    reply(Ack('C', 'P'));
                    Later(1000, () => reply(Frame(0x0D, 0, 0xB7)));
                    break;
            }
        }
    }
}
