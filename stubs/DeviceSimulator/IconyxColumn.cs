// Stand-in for the microcontroller of one Iconyx column: frames "AA id cmd... CC" and bootloader
// frames "55 id cmd... checksum", where id is the column byte (bridge) or three id bytes (RS-485).
// It keeps what is written (volume, delay, switches, hardware data, DSP and FIR presets, FIR
// filters), so reads return it; after a bootloader update it reports the version that the flashed
// application carries as text.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace DeviceSimulator
{
    public sealed class IconyxColumn
    {
        private const byte Head = 0xAA, Foot = 0xCC, HeadBL = 0x55, Escape = 0xFC;

        /// <summary>Erase sector code to (preset, FIR sector?), as the host computes them.</summary>
        private static readonly Dictionary<byte, KeyValuePair<int, bool>> sectors = BuildSectors();

        public readonly byte Column;
        /// <summary>The column's id: the last three bytes of its MAC (the device MAC plus the column number).</summary>
        public readonly byte[] Id;
        public readonly bool Live;

        public byte Volume = 200, SavedVolume = 200;
        public ushort DelayRight, DelayLeft, SavedDelayRight, SavedDelayLeft;
        public bool Mute, Pad, Power = true, FaultRelay, Led, AlarmHigh, AlarmNotConnected = true, ButtonLock;
        public bool Inverted, Aes, DefaultFault, SevenSegDefaultOn = true, DisplayOn = true, DotsOn, SavedDots;
        public bool Adc = true, MainLoop = true, Listening = true, TestHigh, TestLow, OpenCoilScan, BootLoader;
        /// <summary>Control switched to RS-485: the column then ignores the bridge (it always answers on the RS-485 line).</summary>
        public bool RS485;
        public bool Erased, Written, NewBoard = true;
        public byte Digit, LastPreset, ResetCause;
        public int SampleRate = 48000, Resets;
        public int Temperature = 320, SupplyTemperature = 320;
        public string Version, BootloaderVersion = "v1.20";
        /// <summary>The 64-byte revision block: hardware text, FF, serial number, and the password from byte 32.</summary>
        public byte[] Revision;
        public readonly Dictionary<int, byte[]> HardwareData = new Dictionary<int, byte[]>(), ExtraData = new Dictionary<int, byte[]>(), FPData = new Dictionary<int, byte[]>();
        /// <summary>DSP preset blocks keyed by preset byte * 256 + block; FIR preset blocks by preset byte * 256 + address.</summary>
        public readonly Dictionary<int, byte[]> DspPresets = new Dictionary<int, byte[]>(), FirPresets = new Dictionary<int, byte[]>();
        public byte[] Fir = Enumerable.Repeat((byte)0, 4008 * 3).ToArray();
        /// <summary>Test tone registers: 4-byte address to 3-byte value.</summary>
        public readonly Dictionary<string, byte[]> Tone = new Dictionary<string, byte[]>();
        public readonly List<byte[]> Application = new List<byte[]>();

        public IconyxColumn(byte column, byte[] mac, string version, bool live)
        {
            Column = column;
            Id = new[] { mac[3], mac[4], (byte)(mac[5] + column) };
            Live = live;
            Version = version;
            Revision = Enumerable.Repeat((byte)0xFF, 64).ToArray();
            string hw = live ? "ICL-MK REV B" : "IC16-8-II REV G";
            string serial = "SN" + BitConverter.ToString(Id).Replace("-", "");
            Encoding.ASCII.GetBytes(hw).CopyTo(Revision, 0);
            Encoding.ASCII.GetBytes(serial).CopyTo(Revision, hw.Length + 1);
        }

        private static Dictionary<byte, KeyValuePair<int, bool>> BuildSectors()
        {
            Dictionary<byte, KeyValuePair<int, bool>> map = new Dictionary<byte, KeyValuePair<int, bool>>();
            for (int p = 0; p < 50; p++)
            {
                byte dsp = (byte)((p >= 41 ? 0xBF : p == 40 ? 0x7D : p >= 30 ? 0x69 : p >= 20 ? 0x45 : p >= 10 ? 0x31 : 0x1D) + 2 * (p % 10));
                if (dsp >= 0x50 && dsp <= 0x60) dsp += 0x10;
                if (dsp >= 0xD1) dsp += 0x10;
                byte fir = (byte)((p >= 40 ? 0xC0 : p >= 30 ? 0x6A : p >= 20 ? 0x46 : p >= 10 ? 0x32 : 0x1E) + 2 * (p % 10));
                if (fir >= 0x50 && fir <= 0x60) fir += 0x10;
                if (fir >= 0xD0) fir += 0x10;
                map[dsp] = new KeyValuePair<int, bool>(p, false);
                map[fir] = new KeyValuePair<int, bool>(p, true);
            }
            return map;
        }

        internal void Handle(byte[] f, int idLength, Action<byte[]> reply)
        {
            if (f.Length < idLength + 3)
                return;
            byte[] id = f.Skip(1).Take(idLength).ToArray();
            byte[] cmd = f.Skip(1 + idLength).Take(f.Length - 2 - idLength).ToArray();
            Action<bool, byte[]> send = (escape, body) => reply(Wrap(id, escape, body));
            lock (this)
            {
                if (f[0] == HeadBL)
                    BootLoaderCommand(cmd, f[f.Length - 1], body => send(true, body));
                else if (f[0] != Head || f[f.Length - 1] != Foot || cmd.Length == 0 || BootLoader)
                    return;
                else if (!Listening && !(cmd[0] == 0x0B && cmd.Length > 1 && cmd[1] == 0x02))
                    return;
                else if (cmd[0] == 0x01 && cmd.Length > 1 && cmd[1] == 0x02)
                    reply(Status());
                else if (cmd[0] == 0x2A && cmd.Length > 2 && cmd[1] == 0x52 && cmd[2] == 0xB2)
                {
                    // The FIR filters come back as one short packet per coefficient.
                    List<byte> all = new List<byte>();
                    for (int i = 0; i < 4008; i++)
                        all.AddRange(Wrap(id, false, new byte[] { 0x52, 0xB2, (byte)(i >> 8), (byte)i, Fir[i * 3], Fir[i * 3 + 1], Fir[i * 3 + 2] }));
                    reply(all.ToArray());
                }
                else
                    Command(cmd, send);
            }
        }

        private static byte[] Wrap(byte[] id, bool escape, byte[] body)
        {
            return new[] { Head }.Concat(id).Concat(escape ? body.SelectMany(b => b == Escape ? new[] { Escape, b } : new[] { b }) : body)
                .Concat(new[] { Foot }).ToArray();
        }

        private static int Key(int preset, int block)
        {
            return preset * 256 + block;
        }

        private static byte[] Read(Dictionary<int, byte[]> store, int key, int length)
        {
            byte[] v;
            return store.TryGetValue(key, out v) ? v : Enumerable.Repeat((byte)0xFF, length).ToArray();
        }

        private void Command(byte[] c, Action<bool, byte[]> send)
        {
            byte a = c[0], b = c.Length > 1 ? c[1] : (byte)0;
            switch (a)
            {
                case 0x02:
                    Simple(b, send);
                    break;
                case 0x06: // volume: step code (2 dB + 200) and gain table entry
                    Volume = b;
                    break;
                case 0x07: // delay: right then left, 16 bits each
                    if (c.Length >= 5)
                    {
                        DelayRight = (ushort)(c[1] << 8 | c[2]);
                        DelayLeft = (ushort)(c[3] << 8 | c[4]);
                    }
                    break;
                case 0x08: // revision block
                    Array.Copy(c, 1, Revision, 0, Math.Min(64, c.Length - 1));
                    break;
                case 0x0B:
                    Listening = b == 0x02;
                    break;
                // Hardware and extra data come back as written; a slot never written reads as 128
                // FF bytes, the short form that every reader accepts.
                case 0x04: send(false, new[] { a, b }.Concat(Read(HardwareData, b, 128)).ToArray()); break;
                case 0x09: send(false, new[] { a, b }.Concat(Read(ExtraData, b, 128)).ToArray()); break;
                case 0x0E: send(false, new[] { a, b }.Concat(Read(FPData, b, 256)).ToArray()); break;
                case 0x03: HardwareData[b] = c.Skip(2).ToArray(); break;
                case 0x0A: ExtraData[b] = c.Skip(2).ToArray(); break;
                case 0x0D: FPData[b] = c.Skip(2).ToArray(); break;
                case 0x20: // reset counters
                    if (b == 0x02)
                        send(false, new byte[67].Select((x, i) => i == 0 ? (byte)Resets : x).ToArray());
                    break;
                case 0x2A:
                    DspCommand(c, send);
                    break;
            }
        }

        private void DspCommand(byte[] c, Action<bool, byte[]> send)
        {
            if (c.Length < 3)
                return;
            if (c[1] == 0x72 && c.Length >= 5 && c[2] == 0xB7)
                send(false, c.Skip(1).Take(4).Concat(Read(DspPresets, Key(c[3], c[4]), 256)).ToArray());
            else if (c[1] == 0x72 && c.Length >= 5 && c[2] == 0xB9)
                send(false, c.Skip(1).Take(4).Concat(Read(FirPresets, Key(c[3], c[4]), 252)).ToArray());
            else if (c[1] == 0x57 && c.Length >= 6 && c[2] == 0xB6)
                DspPresets[Key(c[3], c[4])] = c.Skip(6).Take(256).ToArray();
            else if (c[1] == 0x57 && c.Length >= 6 && c[2] == 0xB8)
                FirPresets[Key(c[3], c[4])] = c.Skip(6).Take(252).ToArray();
            else if (c[1] == 0x77)
            {
                byte[] data = c.Skip(2).ToArray();
                Array.Copy(data, Fir, Math.Min(data.Length, Fir.Length));
                send(false, new byte[] { 0x2A, 0x77, 0x00 });
            }
            else if (c[1] == 0x54 && c.Length >= 9)
                Tone[BitConverter.ToString(c, 2, 4)] = c.Skip(6).Take(3).ToArray();
        }

        private void Simple(byte b, Action<bool, byte[]> send)
        {
            if (b >= 0x80 && b <= 0x89)
            {
                Digit = (byte)(b - 0x80);
                return;
            }
            switch (b)
            {
                case 0x1C: send(true, new byte[] { 0x2E, 0x00, (byte)(Live ? 2 : 1) }); break;
                case 0xAD: send(false, Id); break;
                case 0x0A: send(true, Encoding.ASCII.GetBytes(Version.PadRight(5).Substring(0, 5)).Concat(Revision).Concat(new byte[] { 0xFF, 0xFF, 0xFF }).ToArray()); break;
                case 0x9C: send(true, PowerSupplies()); break;
                case 0xDC: send(false, new byte[9]); break;
                case 0x98: Adc = false; break;
                case 0x99: Adc = true; break;
                case 0x9A: MainLoop = false; break;
                case 0x9B: MainLoop = true; break;
                case 0x9E: DisplayOn = true; break;
                case 0x9F: DisplayOn = false; break;
                case 0x94: DotsOn = true; break;
                case 0x95: DotsOn = false; break;
                case 0x93: TestHigh = true; break;
                case 0x92: TestLow = true; break;
                case 0xA5: Inverted = false; break;
                case 0xA6: Inverted = true; break;
                case 0xA7: SevenSegDefaultOn = DisplayOn; break;
                case 0xAE: SavedDots = DotsOn; break;
                case 0x18: SavedVolume = Volume; break;
                case 0x1A: SavedDelayRight = DelayRight; SavedDelayLeft = DelayLeft; break;
                case 0x1B: DelayRight = SavedDelayRight; DelayLeft = SavedDelayLeft; break;
                case 0x0B: ButtonLock = true; break;
                case 0x0C: ButtonLock = false; break;
                case 0x09: Resets++; ResetCause = 0x11; Volume = SavedVolume; DelayRight = SavedDelayRight; DelayLeft = SavedDelayLeft; break;
                case 0x14: LastPreset = 0; break;
                case 0x0D: SampleRate = 48000; break;
                case 0x0E: SampleRate = 96000; break;
                case 0x07: Led = true; break;
                case 0x08: Led = false; break;
                case 0x11: case 0x13: Power = false; break;
                case 0x12: Power = true; break;
                case 0x96: Aes = false; break;
                case 0x97: Aes = true; break;
                case 0x0F: case 0xAB: RS485 = true; break;
                case 0x10: case 0xAC: RS485 = false; break;
                case 0xDD: BootLoader = true; Erased = false; Written = false; break;
                case 0xA8: OpenCoilScan = true; break;
                case 0xA9: OpenCoilScan = false; break;
                case 0x16: Mute = !Mute; break;
                case 0x17: Pad = !Pad; break;
                case 0x06: FaultRelay = !FaultRelay; break;
                case 0x90: LastPreset = Digit; break;
                case 0xA0: HardwareData.Remove(0x20); break;
                case 0xDB: HardwareData.Clear(); ExtraData.Clear(); FPData.Clear(); break;
                default:
                    KeyValuePair<int, bool> sector;
                    if (sectors.TryGetValue(b, out sector))
                    {
                        int p = sector.Key >= 32 ? sector.Key + 1 : sector.Key;
                        Dictionary<int, byte[]> store = sector.Value ? FirPresets : DspPresets;
                        foreach (int key in store.Keys.Where(k => k / 256 == p).ToList())
                            store.Remove(key);
                        // A preset's FIR sector also holds its hardware, extra and FP data.
                        if (sector.Value)
                            foreach (Dictionary<int, byte[]> data in new[] { HardwareData, ExtraData, FPData })
                                data.Remove(p);
                    }
                    break;
            }
        }

        /// <summary>The 44-byte status: seven short frames, each "AA column ... CC".</summary>
        internal byte[] Status()
        {
            byte[] s = new byte[44];
            foreach (int i in new[] { 0, 6, 13, 19, 25, 31, 37 })
            {
                s[i] = Head;
                s[i + 1] = Column;
            }
            foreach (int i in new[] { 5, 12, 18, 24, 30, 36, 43 })
                s[i] = Foot;
            s[3] = Volume;
            s[4] = (byte)(Bit(Mute, 0) | Bit(Pad, 1) | Bit(Power, 2) | Bit(FaultRelay, 3) | Bit(Led, 4) | Bit(AlarmHigh, 5) | Bit(AlarmNotConnected, 6) | Bit(ButtonLock, 7));
            s[8] = (byte)(DelayRight >> 8);
            s[9] = (byte)DelayRight;
            s[10] = (byte)(DelayLeft >> 8);
            s[11] = (byte)DelayLeft;
            s[17] = (byte)(Bit(SevenSegDefaultOn, 1) | Bit(Aes, 2) | Bit(DefaultFault, 4) | Bit(Inverted, 7));
            s[22] = Digit;
            s[23] = (byte)Bit(NewBoard, 6);
            s[28] = (byte)(Temperature >> 8);
            s[29] = (byte)Temperature;
            s[34] = (byte)(SupplyTemperature >> 8);
            s[35] = (byte)SupplyTemperature;
            s[40] = LastPreset;
            s[41] = (byte)(Bit(DisplayOn, 1) | Bit(DotsOn, 2));
            s[42] = ResetCause;
            ResetCause = 0;
            return s;
        }

        private static int Bit(bool on, int bit)
        {
            return on ? 1 << bit : 0;
        }

        /// <summary>Raw 10-bit readings of the +5, +12, +1.8, -12 and +3.3 V rails, low byte first.</summary>
        private static byte[] PowerSupplies()
        {
            byte[] b = new byte[45];
            int[] raw = { 1066, 853, 767, 853, 703 };
            for (int i = 0; i < raw.Length; i++)
            {
                b[1 + 2 * i] = (byte)raw[i];
                b[2 + 2 * i] = (byte)(raw[i] >> 8);
            }
            return b;
        }

        private void BootLoaderCommand(byte[] c, byte checksum, Action<byte[]> send)
        {
            if (c.Length < 2)
                return;
            bool sumOk = (c.Aggregate(0, (s, x) => s + x) + checksum) % 256 == 0;
            if (c[0] == 0x00)
                send(new byte[] { 0x00 }.Concat(Encoding.ASCII.GetBytes(BootloaderVersion)).ToArray());
            else if (c[0] == 0x05 && c[1] == 0x00)
                send(new byte[] { 0x05, 0x00, (byte)(Erased ? 1 : 0), (byte)(Written ? 1 : 0) });
            else if (!BootLoader)
                return;
            else if (c[0] == 0x02)
            {
                Application.Clear();
                Erased = true;
                Written = false;
                if (c[1] == 0xA0)
                    Revision = Revision.Take(32).Concat(Enumerable.Repeat((byte)0xFF, 32)).ToArray();
            }
            else if (c[0] == 0x03)
            {
                Written = sumOk && Erased;
                if (Written)
                    Application.Add(c.Skip(1).ToArray());
            }
            else if (c[0] == 0x04 || c[0] == 0x01)
            {
                BootLoader = false;
                Version = AmpMicro.ImageVersion(Application.SelectMany(r => r)) ?? Version;
            }
        }
    }
}
