/*
 * Talks to devices found on the network, each addressed by MAC and by column; the loops here
 * handle columns 0 to 3. The constructor discovers devices, keeps those whose system description
 * matches, and maps each device's hardware ID to its MAC. Send and SendCommand frame every command
 * as a start byte, the column, the command bytes and then an end byte or a checksum. When CobraBus
 * is true the frame goes through the bridge; otherwise it goes through the COM port, and the
 * column byte is replaced by three device-id bytes taken from the MAC. Replies are collected by
 * WaitForData and then ReadPacket, and callers check the reply length before cutting out the
 * payload. Flash writes are wrapped in DisableADC and EnableADC, and some writes also stop the
 * other columns from listening until they are done.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.IO;
using System.Net.Sockets;
using System.Net;
using System.Threading;
using System.ComponentModel;
using System.Windows.Forms;

namespace IconyxCommunication {

    public sealed class IconyxCom
    {

        /// <summary>
        /// The result of CheckMicroControllerOnline: icNormal for unit type byte 1, icLM for unit
        /// type byte 2, and offline for anything else or for no valid reply.
        /// </summary>
        public enum icType { offline, icNormal, icLM };

        /// <summary>
        /// Read by the constructor: when true, a command log file is opened, and every framed
        /// command is written to it as comma-separated hex. The FIR write with a worker also checks
        /// it, to dump a text copy of the data.
        /// </summary>
        public bool DEBUG = false;

        /// <summary>
        /// Chooses the transport for every send and read. True routes by MAC through the bridge;
        /// false uses the COM port. The switch methods below change it.
        /// </summary>
        private bool cobraBus = true;

        /// <summary>
        /// Static, so every instance shares it. It starts signaled and nothing in this class sets
        /// it, so the first Wait in the process returns at once and every later Wait blocks for its
        /// full time.
        /// </summary>
        private static AutoResetEvent waitEvent = new AutoResetEvent(true);

        /// <summary>
        /// Maps hardware ID to MAC and is filled by GetDevices. The first MAC found for an ID is
        /// kept and later ones are ignored. GetMacAddress, SetHardwareID and ColumnExists all look
        /// here.
        /// </summary>
        private readonly Dictionary<int, string> devices;
        private readonly Disco disco;
        /// <summary>
        /// Hardware IDs in the order discovery found them, with no duplicates. FoundHardware
        /// returns a copy of it.
        /// </summary>
        private readonly List<int> foundDevices;
        private readonly PassBridge pass;
        private readonly Poller poller;
        private readonly Preset preset;
        /// <summary>
        /// The debug log writer. It stays null unless DEBUG was set and the file could be created.
        /// Both Send and SendCommand lock on it while writing a line.
        /// </summary>
        private StreamWriter fd;
        /// <summary>
        /// Set to COM1 at 57600 baud, 8N1, in the constructor but not opened there. The send and
        /// read paths open it on demand.
        /// </summary>
        private System.IO.Ports.SerialPort comPort;

        private int m_iBytesToWrite;
        private int m_iHardwareId;
        private bool m_bIsOpen;
        private string m_sPortName;
        /// <summary>
        /// Starts at 0. ReadByte uses it as its wait time, so by default ReadByte does not wait for
        /// data.
        /// </summary>
        private int m_iReadTimeout;
        private int m_iWriteTimeout;

        /// <summary>
        /// Building the object already uses the network. The bridge and discovery are initialised
        /// for adapterID, and discovery runs before the constructor returns. Each manager must
        /// therefore be ready to use.
        /// </summary>
        public IconyxCom(
        CalriLix.PASSBridge.Manager passManager,
        CalriLix.PACNDisco.Manager discoManager,
        CalriLix.PAPoller2.Manager pollerManager,
        int adapterID,
        bool Debug)
        {
            
            DEBUG = Debug;

            pass = new PassBridge(passManager);
            pass.Initialize(adapterID);

            poller = new Poller(pollerManager);

            disco = new Disco(discoManager);
            disco.Initialize(adapterID);

            // Preset gets this instance, so it can send through it when storing values.
            preset = new Preset(this);

            devices = new Dictionary<int, string>();
            foundDevices = new List<int>();

            // ReadTimeout on the port itself is 1000 ms. This is separate from this class's
            // ReadTimeout property, which only ReadByte uses.
            comPort = new System.IO.Ports.SerialPort("COM1", 57600,
                System.IO.Ports.Parity.None, 8, System.IO.Ports.StopBits.One);
            comPort.Handshake = System.IO.Ports.Handshake.None;
            comPort.Encoding = Encoding.UTF8;
            comPort.ReadTimeout = 1000;

            // A pause before discovery. See waitEvent for when this pause really elapses.
            Wait(4000);

            // Must come after pass, poller, disco and both collections exist, because GetDevices
            // uses all of them.
            GetDevices();

            // The log is created only after discovery. If creating it fails, the error is
            // swallowed and fd stays null, and the null checks in Send and SendCommand then skip
            // logging.
            if (DEBUG)
            {
                try
                {
                    fd = File.CreateText("ICcomCommands.txt");
                    fd.AutoFlush = true;
                }
                catch { }
            }
        }



        ~IconyxCom()
        {
            if( DEBUG ) {
            }
        }

        /// <summary>
        /// The bytes waiting from the column selected by SetHardwareID, on the current transport.
        /// </summary>
        public int BytesToRead
        {
            get { return cobraBus ? pass.BytesToRead(GetMacAddress(HardwareID)) : (comPort.IsOpen ? comPort.BytesToRead : 0); }
        }

        /// <summary>
        /// A stored value only; nothing in this class reads or updates it.
        /// </summary>
        public int BytesToWrite
        {
            get { return m_iBytesToWrite; }
            set { m_iBytesToWrite = value; }
        }

        /// <summary>
        /// The ID that ReadByte, Write, BytesToRead and ColumnExists work on. It starts at 0 and
        /// only SetHardwareID changes it, and only to an ID that discovery found.
        /// </summary>
        public int HardwareID
        {
            get { return m_iHardwareId; }
            private set { m_iHardwareId = value; }
        }

        /// <summary>
        /// A flag set by Open and Close, which can also be set from outside. It can differ from the
        /// COM port's real state, because the send paths open the port themselves.
        /// </summary>
        public bool IsOpen
        {
            get { return m_bIsOpen; }
            set { m_bIsOpen = value; }
        }

        /// <summary>
        /// A stored value only. ComPort is the property that actually renames the serial port.
        /// </summary>
        public string PortName
        {
            get { return m_sPortName; }
            set { m_sPortName = value; }
        }

        public int ReadTimeout
        {
            get { return m_iReadTimeout; }
            set { m_iReadTimeout = value; }
        }

        /// <summary>
        /// A stored value only; the COM port keeps its own write timeout.
        /// </summary>
        public int WriteTimeout
        {
            get { return m_iWriteTimeout; }
            set { m_iWriteTimeout = value; }
        }

        /// <summary>
        /// Setting this changes the transport for every later call. It does not open or close the
        /// COM port.
        /// </summary>
        public bool CobraBus
        {
            get { return cobraBus; }
            set { cobraBus = value; }
        }

        public string ComPort
        {
            get { return comPort.PortName; }
            // SerialPort rejects some names, for example while the port is open. Such errors are
            // swallowed here, so the old name stays in effect.
            set {
                try
                {
                    comPort.PortName = value;
                }
                catch { }
            }
        }

        /// <summary>
        /// Bootloader commands use the four-argument Send with true: the frame has the bootloader
        /// start byte and ends with a checksum instead of the end byte. It goes through SendCommand
        /// with keepOpen false, so the COM port is closed after it.
        /// </summary>
        public void StopBootLoader(string macAddress, byte column) {
            Send(macAddress, column, Command.StopBootloader, true);
        }

        public void SwitchToBootLoader(string macAddress, byte column) {
            Send(macAddress, column, Command.SwitchToBootloader);
        }

        /// <summary>
        /// The data is appended to the command bytes before framing, so the checksum covers both.
        /// </summary>
        public void WriteBootLoaderData(string macAddress, byte column, byte[] data) {
            Send(macAddress, column, ArrayMerge(Command.BootLoaderWrite, data), true);
        }

        /// <summary>
        /// Returns Send's count: the bridge's result, or the frame length on the COM port. With an
        /// empty MAC, the frame length is returned and nothing is sent.
        /// </summary>
        public int BoardReset(string macAddress, byte column)
        {
            return Send(macAddress, column, Command.ResetBoard);
        }

        /// <summary>
        /// Up to three tries. A valid reply is 6 bytes that echo the column, followed by 2E 00,
        /// with the unit type in byte 4; on the serial link the column byte is three device-id
        /// bytes, so the reply is 8 bytes and the rest moves up by 2. Any other reply, or silence
        /// on all three tries, counts as offline.
        /// </summary>
        public icType CheckMicroControllerOnline(string macAddress, byte column) {

            for (int tryTimes = 0; tryTimes < 3; tryTimes++) 
            {
                Send(macAddress, column, Command.CheckMicrocontrollerOnline);

                // Each try waits up to 500 ms for a first byte. ReadPacket then gives up after
                // about 250 ms of silence, so one silent try costs roughly 750 ms.
                WaitForData(macAddress, 500);

                int shift = cobraBus || macAddress == "00000000" ? 0 : 2;
                byte[] p = ReadPacket(macAddress, 6 + shift, false);

                // When shift is 2 the column-echo check is skipped, because on the serial link
                // that position holds the device-id bytes.
                if( p.Length == 6 + shift && (shift != 0 || p[1] == column) && p[2 + shift] == 0x2E && p[3 + shift] == 0x00 )
                {
                    switch( p[4 + shift] )
                    {
                        case 1:
                            return icType.icNormal;
                        case 2:
                            return icType.icLM;
                    }
                }
            }
            return icType.offline;
        }

        /// <summary>
        /// Only the COM port is closed; the bridge devices stay registered.
        /// </summary>
        public void Close()
        {
            if (comPort.IsOpen)
                comPort.Close();
            IsOpen = false;
        }

        /// <summary>
        /// True when the hardware ID selected by SetHardwareID belongs to a found column.
        /// </summary>
        public bool ColumnExists() {
            return !String.IsNullOrEmpty(GetMacAddress(HardwareID));
        }

        public void DisableSevenSegmentDisplay(string macAddress, byte column)
        {
            Send(macAddress, column, Command.DisableSevenSegmentDisplay);
        }

        public void DisableSevenSegmentDots(string macAddress, byte column)
        {
            Send(macAddress, column, Command.DisableSevenSegmentDots);
        }

        public void EnableSevenSegmentDisplay(string macAddress, byte column)
        {
            Send(macAddress, column, Command.EnableSevenSegmentDisplay);
        }

        public void EnableSevenSegmentDots(string macAddress, byte column)
        {
            Send(macAddress, column, Command.EnableSevenSegmentDots);
        }

        public void EnableTestHighChannels(string macAddress, byte column) {
            Send(macAddress, column, Command.EnableTestHighChannels);
        }

        public void EnableTestLowChannels(string macAddress, byte column) {
            Send(macAddress, column, Command.EnableTestLowChannels);
        }

        public void EraseApplicationAndSavedCode(string macAddress, byte column) {
            Send(macAddress, column, Command.EraseAppCodeAndSaved, true);
        }

        public void EraseApplicationCode(string macAddress, byte column) {
            Send(macAddress, column, Command.EraseAppCodeOnly, true);
        }

        /// <summary>
        /// Returns the raw reply frame with escape handling off. It can be shorter than asked for,
        /// or empty, so callers must check its length.
        /// </summary>
        public byte[] FetchHardwareStatus(string macAddress, byte column) {
            Send(macAddress, column, Command.GetDeviceStatus);

            WaitForData(macAddress, 500);
            int packetSize = cobraBus ? 45 : 59; // calrilix : ethernet

            return ReadPacket(macAddress, packetSize, true);
        }


        /// <summary>
        /// With the bridge a 6-byte reply is expected and bytes 2 to 4 are returned; on the COM
        /// port it is 8 bytes and bytes 4 to 6 are returned. A reply too short for the three bytes
        /// yields an empty array.
        /// </summary>
        public byte[] FetchMACAddress(string macAddress, byte column) {
            Send(macAddress, column, Command.GetMACAddress);

            WaitForData(macAddress, 500);
            int packetSize = cobraBus ? 6 : 8; // calrilix : ethernet

            byte[] data = ReadPacket(macAddress, packetSize, true);

            // just an extra step to pull out just the deviceID's
            int index = cobraBus ? 2 : 4; // calrilix : ethernet
            return data.Length > index + 2 ? new byte[] { data[index], data[index + 1], data[index + 2] } : new byte[] { };
        }

        /// <summary>
        /// Returns the raw 70-byte reply (72 on the COM port), or less if the reply stopped early.
        /// </summary>
        public byte[] FetchResetCounters(string macAddress, byte column) {
            Send(macAddress, column, Command.GetResetCounters);

            WaitForData(macAddress, 500);
            int packetSize = cobraBus ? 70 : 72; // calrilix : ethernet

            return ReadPacket(macAddress, packetSize, true);
        }

        /// <summary>
        /// The same 75-byte size is asked for on both transports, and escape handling is on, so
        /// escape bytes are removed before counting.
        /// </summary>
        public byte[] FetchMicroC_AssemblyRev(string macAddress, byte column) {
            Send(macAddress, column, Command.GetMicroC_Assembly);

            WaitForData(macAddress, 1500);

            return ReadPacket(macAddress, 75, false);
        }

        /// <summary>
        /// Sent as a bootloader frame with a checksum, so the COM port is closed afterwards.
        /// </summary>
        public string FetchMicroC_BootloaderVer(string macAddress, byte column) {
            Send(macAddress, column, Command.GetMicroC_BLVersionNumber, true);

            WaitForData(macAddress, 1500);

            byte[] rawData = ReadPacket(macAddress, 9, true);

            string Bl_Version = "";

            // The version is read as five characters from bytes 3 to 7. If the reply is too short,
            // an empty string is returned.
            if (rawData.Length >= 8) {
                for (int i = 3; i < 8; i++) {
                    Bl_Version = Bl_Version + Convert.ToChar(rawData[i]);
                }
            }

            return Bl_Version;
        }

        // Get the Power Supply Values... 
        public byte[] FetchPowerSupplyVals(string macAddress, byte column) {
            Send(macAddress, column, Command.GetPowerSupplyVals, false);

            WaitForData(macAddress, 500);

            return ReadPacket(macAddress, 48, false);
        }

        /// <summary>
        /// Discovery runs again only when nothing was found before. Once any ID is known, later
        /// calls return the cached list.
        /// </summary>
        public int[] FoundHardware() {
            if (foundDevices.Count == 0) {
                GetDevices();
            }
            return foundDevices.ToArray();
        }

        /// <summary>
        /// True for any non-empty reply, even one shorter than 7 bytes. flashStatus is always
        /// assigned, and is empty on silence.
        /// </summary>
        public bool GetFlashStatus(string macAddress, byte column, out byte[] flashStatus) {
            Send(macAddress, column, Command.GetFlashStatus, true);

            WaitForData(macAddress, 500);

            flashStatus = ReadPacket(macAddress, 7, false);

            return flashStatus.Length != 0;
        }

        /// <summary>
        /// Reads the low and high ID bytes through the poller by IP address and combines them with
        /// BitConverter. On a little-endian machine, low 0x34 and high 0x12 give 0x1234 = 4660. A
        /// high byte of 0x80 or more gives a negative ID, for example FF FF gives -1.
        /// </summary>
        public int GetHardwareID(DiscoDevice device) {
            return BitConverter.ToInt16(new byte[] { Convert.ToByte(poller.Get(device.IPAddress, Globals.UniqueIDLSBOID)),
                                                     Convert.ToByte(poller.Get(device.IPAddress, Globals.UniqueIDMSBOID)) }, 0);
        }

        /// <summary>
        /// Waits only 150 ms for the first byte, then reads 12 bytes with escape handling off.
        /// </summary>
        public byte[] GetSampleRateConverterRegisters(string macAddress, byte column) {

            Send(macAddress, column, Command.GetSampleRateConverterRegisters);

            WaitForData(macAddress, 150);

            return ReadPacket(macAddress, 12, true);

        }

        /// <summary>
        /// Reads the device's system description through the poller and applies the field checks in
        /// IsIconyx.
        /// </summary>
        public bool IsIconyxDevice(DiscoDevice device) {
            return IsIconyx(poller.Get(device.IPAddress, Globals.SysDescOID));
        }

        public void JumpToStartAddress(string macAddress, byte column) {
            Send(macAddress, column, Command.JumpToStartAddress, true);
        }

        public int LockButtons(string macAddress, byte column) {
            return Send(macAddress, column, Command.LockButtons);
        }

        /// <summary>
        /// On the serial link the COM port is opened; the bridge links exist from discovery on.
        /// </summary>
        public void Open() {
            if (!cobraBus && !comPort.IsOpen)
                comPort.Open();
            IsOpen = true;
        }

        /// <summary>
        /// The next byte from the selected column, waiting up to ReadTimeout ms; -1 if none came.
        /// </summary>
        public int ReadByte() {
            // The column comes from HardwareID, not from a parameter; call SetHardwareID first. On
            // the COM port, any exception, such as a closed port, also returns -1.
            string macAddress = GetMacAddress(HardwareID);
            WaitForData(macAddress, ReadTimeout);
            if (cobraBus) {
                byte b;
                return pass.ReceiveByte(macAddress, out b) ? b : -1;
            }
            try {
                return comPort.BytesToRead > 0 ? comPort.ReadByte() : -1;
            }
            catch {
                return -1;
            }
        }

        public int RemotePowerOff(string macAddress, byte column) { 
            return Send(macAddress, column, Command.TurnRemotePowerOff);
        }

        public int RemotePowerOffNoFlash(string macAddress, byte column) {
            return Send(macAddress, column, Command.TurnRemotePowerOffNoFlash);
        }


        public int RemotePowerOn(string macAddress, byte column) {
            return Send(macAddress, column, Command.TurnRemotePowerOn);
        }

        public int SaveDelay(string macAddress, byte column) {
            return Send(macAddress, column, Command.SaveDelay);
        }

        public int SaveSevenSegDefault(string macAddress, byte column) {
            return Send(macAddress, column, Command.SaveSevenSegDefault);
        }

        public int SaveSevenSegDots(string macAddress, byte column) {
            return Send(macAddress, column, Command.SaveSevenSegDots);
        }

        public int SaveVolume(string macAddress, byte column) {
            return Send(macAddress, column, Command.SaveVolume);
        }

        /// <summary>
        /// Each delay is sent big-endian, right channel first. For example, left 0x0102 and right
        /// 0x0304 give data bytes 03 04 01 02.
        /// </summary>
        public int SendDelay(string macAddress, byte column, ushort delayLeft, ushort delayRight) {
            byte rightMSB = Convert.ToByte((delayRight >> 8));
            byte rightLSB = Convert.ToByte((delayRight & 0xff));
            byte leftMSB = Convert.ToByte((delayLeft >> 8));
            byte leftLSB = Convert.ToByte((delayLeft & 0xff));
            byte[] data = new byte[] { rightMSB, rightLSB, leftMSB, leftLSB };
            return Send(macAddress, column, ArrayMerge(Command.SendDelay, data));
        }

        public int SendRevisionNumber(string macAddress, byte column, byte[] data)
        {
            return Send( macAddress, column, ArrayMerge( Command.SendRevisionNumber, data ) );
        }

        /// <summary>
        /// Polarity is set first and given 10 ms; only then is the level sent.
        /// </summary>
        public void SendVolume(string macAddress, byte column, int level, bool inverted) {
            if (inverted)
                SendInvertPolarity(macAddress, column);
            else
                SendClearInvertPolarity(macAddress, column);
            Wait(10);

            List<byte> command = new List<byte>();

            command.AddRange(Command.SendVolume);

            // level is already an int, so Floor changes nothing and code is simply twice the
            // level. For example, level -10 gives code -20.
            int code = (int)Math.Floor((double)(level * 2));

            // The offset keeps typical negative codes positive: code -20 gives 180 (0xB4), and
            // code 0 gives 200.
            command.Add((byte)((code + 200) % 256));
            // GainData is indexed by the magnitude of the code, so level -10 uses entry 20. A
            // level whose doubled magnitude is past the end of the table throws
            // IndexOutOfRangeException.
            command.Add(Command.GainData[Math.Abs(code)]);

            Send(macAddress, column, command.ToArray());
        }

        private void SendInvertPolarity(string macAddress, byte column) {
            Send(macAddress, column, Command.InvertPolarity);
        }

        private void SendClearInvertPolarity(string macAddress, byte column) {
            Send(macAddress, column, Command.ClearInvertPolarity);
        }

        public int SetCodec48k(string macAddress, byte column) {
            return Send(macAddress, column, Command.SetCodec48k);
        }

        public int SetCodec96k(string macAddress, byte column) {
            return Send(macAddress, column, Command.SetCodec96k);
        }

        // values greater than 0dBFS are stupid, not good even for testing purposes, so don't be smart!
        // -60dB doesn't even hardly sound acceptable as minimum for testing purposes,
        // but -100dB is fine too in all cases
        private byte[] GetCodedLoudness(float loudness) {
            loudness = Math.Max(loudness, -100.0f);
            loudness = Math.Min(loudness, 0.0f);

            // For example, 0 dB gives -8388608, whose low 24 bits are 80 00 00. -20 dB gives
            // -838861, which is F3 33 33. -100 dB gives -84, which is FF FF AC.
            int codedLoudness = -(int)Math.Round(Math.Pow(2, 23) * Math.Pow(10, (loudness / 20.0)));

            byte[] result = new Byte[3];

            result[0] = (byte)((codedLoudness & 0xff0000) >> 16);
            result[1] = (byte)((codedLoudness & 0xff00) >> 8);
            result[2] = (byte)(codedLoudness & 0xff);

            return result;
        }

        // values greater than 20000.0 Hz are just silly.
        // values less than 20.0 Hz are inaudible.
        private byte[] GetCodedFrequency(float frequency) {
            frequency = Math.Max(20.0f, frequency);
            frequency = Math.Min(20000.0f, frequency);

            // For example, 1000 Hz gives 174763 = 0x02AAAB, sent as 02 AA AB. 20 Hz gives 3495,
            // sent as 00 0D A7.
            int codedFrequency = (int)Math.Round(174763f * frequency / 1000.0);

            byte[] result = new Byte[3];

            result[0] = (byte)((codedFrequency & 0xff0000) >> 16);
            result[1] = (byte)((codedFrequency & 0xff00) >> 8);
            result[2] = (byte)(codedFrequency & 0xff);

            return result;
        }

        /// <summary>
        /// The int frequency is converted to float for coding. Six sine-tone commands go out in a
        /// fixed order: frequency to both tone addresses, gain to both, then the mixer on for both.
        /// The waits between them are 50, 50, 50, 200 and 100 ms.
        /// </summary>
        public void StartTestTone(string macAddress, byte column, int frequency, float level) {

            byte[] theFrequency = GetCodedFrequency(frequency);
            byte[] theLoudness = GetCodedLoudness(level);

            List<byte> buildToneFrequency1Command = new List<byte>();
            buildToneFrequency1Command.AddRange(Command.TestToneFreqAdd1);
            buildToneFrequency1Command.AddRange(theFrequency);
            List<byte> buildToneFrequency2Command = new List<byte>();
            buildToneFrequency2Command.AddRange(Command.TestToneFreqAdd2);
            buildToneFrequency2Command.AddRange(theFrequency);

            List<byte> buildToneGain1Command = new List<byte>();
            buildToneGain1Command.AddRange(Command.TestToneGainAdd1);
            buildToneGain1Command.AddRange(theLoudness);
            List<byte> buildToneGain2Command = new List<byte>();
            buildToneGain2Command.AddRange(Command.TestToneGainAdd2);
            buildToneGain2Command.AddRange(theLoudness);

            List<byte> buildToneOnCommand0 = new List<byte>();
            buildToneOnCommand0.AddRange(Command.TestToneMixerAdd1);
            buildToneOnCommand0.AddRange(Command.TestToneOn);
            List<byte> buildToneOnCommand1 = new List<byte>();
            buildToneOnCommand1.AddRange(Command.TestToneMixerAdd2);
            buildToneOnCommand1.AddRange(Command.TestToneOn);

            SineToneCommand(macAddress, column, buildToneFrequency1Command.ToArray());
            Wait(50);
            SineToneCommand(macAddress, column, buildToneFrequency2Command.ToArray());
            Wait(50);
            SineToneCommand(macAddress, column, buildToneGain1Command.ToArray());
            Wait(50);
            SineToneCommand(macAddress, column, buildToneGain2Command.ToArray());
            Wait(200);
            SineToneCommand(macAddress, column, buildToneOnCommand0.ToArray());
            Wait(100);
            SineToneCommand(macAddress, column, buildToneOnCommand1.ToArray());
        }

        /// <summary>
        /// Turns both mixers off, with 100 ms between them, and sends no frequency or gain change.
        /// </summary>
        public void StopTestTone(string macAddress, byte column) {
            List<byte> buildToneOffCommand0 = new List<byte>();
            buildToneOffCommand0.AddRange(Command.TestToneMixerAdd1);
            buildToneOffCommand0.AddRange(Command.TestToneOff);
            List<byte> buildToneOffCommand1 = new List<byte>();
            buildToneOffCommand1.AddRange(Command.TestToneMixerAdd2);
            buildToneOffCommand1.AddRange(Command.TestToneOff);

            SineToneCommand(macAddress, column, buildToneOffCommand0.ToArray());
            Wait(100);
            SineToneCommand(macAddress, column, buildToneOffCommand1.ToArray());
        }

        public void StartScanOpenCoil(string macAddress, byte column) {
            Send(macAddress, column, Command.StartScanOpenCoil);
        }

        public void StopScanOpenCoil(string macAddress, byte column) {
            Send(macAddress, column, Command.StopScanOpenCoil);
        }

        /// <summary>
        /// An unknown ID leaves the current HardwareID unchanged and returns false.
        /// </summary>
        public bool SetHardwareID(int ID) {

            if (String.IsNullOrEmpty(GetMacAddress(ID)))
                return false;

            HardwareID = ID;
            return true;
        }

        /// <summary>
        /// Prefixes the sine-tone command bytes and sends the result through the normal framed
        /// Send.
        /// </summary>
        public void SineToneCommand(string macAddress, byte column, byte[] data) {
            Send(macAddress, column, ArrayMerge(Command.SineToneCmd, data));
        }

        public void StoredDelay(string macAddress, byte column) {
            Send(macAddress, column, Command.StoredDelay);
        }

        public void SwitchAESToCalriLix(string macAddress, byte column) {
            Send(macAddress, column, Command.SwitchAESToCalriLix);
        }

        public void SwitchCalriLixToAES(string macAddress, byte column) {
            Send(macAddress, column, Command.SwitchCalriLixToAES);
        }

        public void SwitchEthernetToRS485(string macAddress, byte column) {
            Send(macAddress, column, Command.SwitchEthernetToRS485);
        }

        /// <summary>
        /// Forces the COM port path for this one command, whatever CobraBus was before. CobraBus
        /// ends up true in every case. The false flag routes through SendCommand, which catches
        /// errors and closes the port.
        /// </summary>
        public void SwitchRS485ToEthernet(string macAddress, byte column) {
            cobraBus = false;
            try
            {
                Send(macAddress, column, Command.SwitchRS485ToEthernet, false);
            }
            catch { }

            cobraBus = true;
        }

        /// <summary>
        /// The command goes out on the current transport, and only then are later commands moved to
        /// the COM port. The saving variant above leaves CobraBus as it is.
        /// </summary>
        public void SwitchEthernetToRS485NoSave(string macAddress, byte column) {
            Send(macAddress, column, Command.SwitchEthernetToRS485NoSave);
            cobraBus = false;
        }

        /// <summary>
        /// Like SwitchRS485ToEthernet: sent once over the COM port, then CobraBus is set to true.
        /// </summary>
        public void SwitchRS485ToEthernetNoSave(string macAddress, byte column) {
            cobraBus = false;
            try
            {
                Send(macAddress, column, Command.SwitchRS485ToEthernetNoSave, false);
            }
            catch { }

            cobraBus = true;
        }

        public int ToggleInputPad(string macAddress, byte column) {
            return Send(macAddress, column, Command.ToggleInputPad);
        }

        public int ToggleMute(string macAddress, byte column) {
            return Send(macAddress, column, Command.ToggleMute);
        }

        public int ToggleRelay(string macAddress, byte column) {
            return Send(macAddress, column, Command.ToggleRelay);
        }

        public int UnlockButtons(string macAddress, byte column) {
            return Send(macAddress, column, Command.UnlockButtons);
        }

        public int WinkLedOff(string macAddress, byte column) {
            return Send(macAddress, column, Command.SetWinkLedOff);
        }

        public int WinkLedOn(string macAddress, byte column) {
            return Send(macAddress, column, Command.SetWinkLedOn);
        }

        /// <summary>
        /// Sends the text, in the COM port's encoding, to the selected column as raw bytes.
        /// </summary>
        public void Write(string s) {
            // Uses the COM port's encoding, UTF-8 as set in the constructor, even when the bridge
            // carries the bytes. For example, "é" becomes two bytes.
            byte[] bytes = comPort.Encoding.GetBytes(s);
            Write(bytes, 0, bytes.Length);
        }

        /// <summary>
        /// Sends the bytes as they are (see SendCommand) to the column selected by SetHardwareID.
        /// </summary>
        public void Write(byte[] buffer, int start, int length) {
            // The copy gives SendCommand exactly length bytes. If start plus length runs past the
            // buffer, Array.Copy throws ArgumentException.
            byte[] frame = new byte[length];
            Array.Copy(buffer, start, frame, 0, length);
            // keepOpen is true, so on the COM port the port stays open for the reply.
            SendCommand(GetMacAddress(HardwareID), frame, true);
        }

        /// <summary>
        /// Accepted descriptions have exactly nine space-separated fields, "DALROTO" as the second
        /// field and one of three model names as the fourth.
        /// </summary>
        private static bool IsIconyx(string sysDesc) {
            // The description is split on single spaces, so a double space yields an empty field
            // and changes the field count. A null description throws before any check.
            string[] sysDescFields = sysDesc.Split(new char[] { ' ' });
            if (sysDescFields.Length != 9)
                return false;

            if (sysDescFields[1] != "DALROTO")
                return false;

            if ((sysDescFields[3] != "Iconyx")
              & (sysDescFields[3] != "ICLive")
              & (sysDescFields[3] != "ICL-F"))
                return false;
            return true;
        }

        /// <summary>
        /// Returns a new array with first followed by second; neither input is changed.
        /// </summary>
        private byte[] ArrayMerge(byte[] first, byte[] second) {
            List<byte> buildList = new List<byte>(first.Length + second.Length);
            buildList.AddRange(first);
            buildList.AddRange(second);
            return buildList.ToArray();
        }

        /// <summary>
        /// Always two bytes: the start byte, either the bootloader one or the normal one, and then
        /// the column.
        /// </summary>
        private byte[] CommandHeader(byte column, bool isBootLoaderCommand) {
            List<byte> buildHeader = new List<byte>();

            if (isBootLoaderCommand)
                buildHeader.Add(Globals.BootLoaderStartPacket);
            else
                buildHeader.Add(Globals.StartPacket);

            buildHeader.Add(column);

            return buildHeader.ToArray();
        }

        /// <summary>
        /// Only registers the MAC with the bridge and returns the bridge's result. It is not added
        /// to the ID map, so GetMacAddress and SetHardwareID do not see it.
        /// </summary>
        public bool AddDevice(string macAddress) {

            return pass.CreateSerialDevice(macAddress);
        }

        // creates  a list of devices
        private void GetDevices() {
            // Every discovered device whose description passes is registered with the bridge, even
            // when its hardware ID was already seen. For a repeated ID, the map and the list keep
            // the first entry.
            Array.ForEach<DiscoDevice>( disco.GetDevices(), delegate( DiscoDevice discoDevice ) {
                if( IsIconyxDevice( discoDevice ) ) {
                    int hardwareID = GetHardwareID( discoDevice );

                    if( !devices.ContainsKey( hardwareID ) )
                        devices.Add( hardwareID, discoDevice.MacAddress );
                    if( !foundDevices.Contains( hardwareID ) )
                        foundDevices.Add( hardwareID );

                    pass.CreateSerialDevice( discoDevice.MacAddress );
                }
            } );
        }


        /// <summary>
        /// Returns the low 16 bits of HardwareID, big-endian. BitConverter gives bytes low first on
        /// a little-endian machine, so ID 4660 (0x1234) yields 12 34.
        /// </summary>
        private byte[] GetHardwareIDBytes() {
            byte[] hardwareID = BitConverter.GetBytes(HardwareID);
            return new byte[] { hardwareID[1], hardwareID[0] };
        }

        /// <summary>The MAC of the device that discovery found with this hardware ID; empty for none.</summary>
        public string GetMacAddress(int ID) {
            return devices.ContainsKey(ID) ? devices[ID] : String.Empty;
        }

        // int packetSize reads bytes until expected length
        private byte[] ReadPacket(string macAddress, int packetSize, bool ignoreEscape)
        {
            // Each pass reads at most one byte, or records one empty poll. Bytes before a start
            // byte are dropped. The start byte becomes the packet's first byte, and later start
            // bytes are kept as data. The loop ends when packetSize bytes are kept or on a long
            // silence. A partial or empty array is returned rather than an error.
            List<byte> receivedPacket = new List<byte>();

            bool startPacketReceived = false;
            bool previousByteWasEscaped = false;
            int totalBytesReceived = 0;
            int noDataFoundCount = 0;
            // The wait count resets whenever a byte arrives. The 26th empty poll in a row leaves
            // the loop before waiting, so about 250 ms of silence ends the read.
            int maxNoDataFoundWaits = 25;

            do
            {
                byte b = 0;
                int bytesLeft = 0;

                if (cobraBus)
                {
                    if (pass.BytesToRead(macAddress) <= 0)
                    {
                        // wait some more..
                        noDataFoundCount += 1;

                        // oh well, lets get out of hear...
                        if (noDataFoundCount > maxNoDataFoundWaits)
                            break;

                        // A 10 ms pause between polls; during this pass b stays 0 and is not kept.
                        Wait(10);
                    }
                    else
                    {
                        // we got something
                        pass.ReceiveByte(macAddress, out b);
                        noDataFoundCount = 0;
                        bytesLeft = pass.BytesToRead(macAddress);
                    }
                }
                else
                {
                    try
                    {
                        if( !comPort.IsOpen )
                            comPort.Open();
                        // No waiting byte is turned into an exception, so it is counted like an
                        // open or read error on the port.
                        int intByte = comPort.BytesToRead > 0 ? comPort.ReadByte() : -1;
                        if( intByte < 0 )
                            throw new Exception();

                        b = (byte)intByte;
                        noDataFoundCount = 0;
                        bytesLeft = comPort.BytesToRead;
                    }
                    catch
                    {
                        // wait some more..
                        noDataFoundCount += 1;

                        // oh well, lets get out of hear...
                        if (noDataFoundCount > maxNoDataFoundWaits)
                            break;

                        Wait(10);
                    }
                }

                // With escape handling on, an escape byte is dropped and the byte after it is kept
                // as it is, even if it is another escape byte.
                if( b == Command.escapeByte
                && !previousByteWasEscaped
                && !ignoreEscape )
                {
                    previousByteWasEscaped = true;
                    // Cancels the increment at the end of the pass, so the dropped escape byte is
                    // not counted.
                    totalBytesReceived--;
                }
                else
                    previousByteWasEscaped = false;

                // A start byte as the very first byte starts the packet.
                if( b == Globals.StartPacket
                && totalBytesReceived == 0 )
                {
                    startPacketReceived = true;
                }

                // After empty polls the counter is no longer 0; while nothing is kept yet, a start
                // byte still resets it and starts the packet.
                if( b == Globals.StartPacket
                && totalBytesReceived != 0
                && receivedPacket.Count == 0 )
                {
                    totalBytesReceived = 0;
                    startPacketReceived = true;
                }

                // Empty-poll passes never add their placeholder 0 byte, because noDataFoundCount
                // is nonzero then.
                if( startPacketReceived
                 && !previousByteWasEscaped
                 && noDataFoundCount == 0 )
                    receivedPacket.Add(b);

                // While the packet is still empty, received bytes leave the counter unchanged and
                // empty polls raise it. That is why the second start check exists.
                if( noDataFoundCount == 0
                 && receivedPacket.Count == 0 )
                    totalBytesReceived--;

                totalBytesReceived++;
            }
            while (receivedPacket.Count != packetSize);

            // Any bytes left after a non-empty read on the bridge, such as the tail of a longer
            // reply, are discarded so that the next read starts clean. The COM port is not flushed
            // here.
            if (receivedPacket.Count > 0 && cobraBus) {
                pass.RxFlush(macAddress);
            }

            return receivedPacket.ToArray();
        }

        // SendCommand can bypass the protocol
        public int SendCommand(string macAddress, byte[] command, bool keepOpen) {
            // Sends a frame exactly as given, so the caller must supply the header and the end
            // byte or checksum. On the bridge an empty MAC sends nothing and returns the length.
            if (macAddress.Equals("") && cobraBus) {
                return command.Length;
            }

            // Logs the frame as given, before the serial device-id rewrite. An empty command logs
            // an empty line.
            if (DEBUG && fd != null) {
                lock (fd) {
                    StringBuilder sb = new StringBuilder();
                    foreach (byte b in command) {
                        sb.Append(b.ToString("X2")).Append(",");
                    }

                    if (sb.Length > 0) {
                        sb.Length -= 1;
                    }

                    fd.WriteLine(sb.ToString());
                }
            }

            // The bridge gets the frame unchanged, with no pause after it.
            if (cobraBus)
                return pass.Send(macAddress, command);


            // ethernet
            try {
                List<byte> message = new List<byte>();
                message.AddRange(command);

                // On the serial link the single column byte at index 1 is replaced by three
                // device-id bytes of that column: characters 6 to 11 of the address parsed as hex,
                // the column added to the last, so the address needs at least 12 hex characters.
                // For example, "0060F3A1B2C3" becomes A1 B2 C3 for column 0 and A1 B2 C4 for column 1.
                // "00000000" is sent with its column byte kept.
                if (command.Length > 2 && macAddress != "00000000") {
                    byte[] deviceId = new byte[] {
                        Convert.ToByte( macAddress.Substring( 6, 2 ), 16 ),
                        Convert.ToByte( macAddress.Substring( 8, 2 ), 16 ),
                        (byte)(Convert.ToByte( macAddress.Substring( 10, 2 ), 16 ) + command[1])
                    };

                    // Only frames longer than 2 bytes are rewritten; a 2-byte frame goes out
                    // unchanged.
                    message.RemoveAt(1);
                    message.InsertRange(1, deviceId);
                }

                if (!comPort.IsOpen)
                    comPort.Open();
                // Drops stale input before writing, so the next read sees only the reply to this
                // frame.
                comPort.DiscardInBuffer();

                comPort.Write(message.ToArray(), 0, message.Count);

                // Waits about the transmit time, plus 1 ms. At 57600 baud the divisor is 57/10 = 5
                // in integer maths, so 12 bytes wait 12/5 + 1 = 3 ms. There is no minimum here.
                Wait((message.Count / ((comPort.BaudRate / 1000) / 10) + 1));

                // With keepOpen false the port is closed right after writing, so any reply that
                // arrives later is lost unless the next read reopens the port in time.
                if (!keepOpen) {
                    if (comPort.IsOpen)
                        comPort.Close();
                }
            }
            catch { }

            // Returns the length of the frame as given, not the rewritten serial length, even when
            // the write failed and its exception was swallowed.
            return command.Length;
        }

        /// <summary>
        /// Frames a normal command as start byte, column, command and end byte. For a 2-byte
        /// command that is 5 bytes, or 7 on the COM port after the device-id rewrite. Unlike
        /// SendCommand, errors on the serial path, such as a short MAC or a port that won't open,
        /// reach the caller.
        /// </summary>
        private int Send(string macAddress, byte column, byte[] command) {
            // Build the protocol part of the command;
            List<byte> sendData = new List<byte>();
            sendData.AddRange(CommandHeader(column, false));
            sendData.AddRange(command);
            sendData.Add(Globals.EndPacket);

            // An empty MAC returns the frame length without sending or logging anything.
            if (macAddress.Equals("")) return sendData.Count;

            // Check to see if we are trashing debug information.
            if (DEBUG && fd != null) {
                lock (fd) {
                    StringBuilder sb = new StringBuilder();
                    foreach (byte b in sendData) {
                        sb.Append(b.ToString("X2")).Append(",");
                    }

                    // The frame has at least 3 bytes, so there is always a trailing comma to trim.
                    sb.Length -= 1;

                    fd.WriteLine(sb.ToString());
                }
            }


            if (cobraBus) {
                int n = pass.Send(macAddress, sendData.ToArray());
                // A fixed 15 ms pause after each bridge send, matching the minimum used on the
                // serial path.
                Wait(15);
                return n;
            }

            // ethernet: the column's device-id bytes, as in SendCommand
            if (macAddress != "00000000") {
                byte[] deviceId = new byte[] {
                    Convert.ToByte( macAddress.Substring( 6, 2 ), 16 ),
                    Convert.ToByte( macAddress.Substring( 8, 2 ), 16 ),
                    (byte)(Convert.ToByte( macAddress.Substring( 10, 2 ), 16 ) + column)
                };

                sendData.RemoveAt( 1 );
                sendData.InsertRange( 1, deviceId );
            }

            // The port is left open afterwards, unlike the bootloader-capable overload, which goes
            // through SendCommand with keepOpen false.
            if( !comPort.IsOpen )
                comPort.Open();

            comPort.Write(sendData.ToArray(), 0, sendData.Count);
            // For example, a 7-byte frame at 57600 baud gives 7/5 + 1 = 2 ms, which the next line
            // raises to 15 ms. A wait above 15 ms needs a frame of 75 bytes or more.
            int waitTimeMs = (sendData.Count / ((comPort.BaudRate / 1000) / 10) + 1);
            waitTimeMs = ( waitTimeMs > 15 ) ? waitTimeMs : 15;
            Wait(waitTimeMs ); // number of bytes / (baud / 1000 / 10)
            return sendData.Count;
        }

        /// <summary>
        /// With isBootLoaderCommand false this builds the same frame as the three-argument Send. It
        /// always sends through SendCommand with keepOpen false, so the COM port is closed
        /// afterwards and no 15 ms pause is added.
        /// </summary>
        private int Send(string macAddress, byte column, byte[] command, bool isBootLoaderCommand) {
            List<byte> sendData = new List<byte>();
            sendData.AddRange(CommandHeader(column, isBootLoaderCommand));
            sendData.AddRange(command);

            if (isBootLoaderCommand)
                sendData.Add(TwosComplement(command));
            else
                sendData.Add(Globals.EndPacket);

            if (macAddress.Equals("")) return sendData.Count;

            return SendCommand(macAddress, sendData.ToArray(), false);
        }

        /// <summary>
        /// A checksum over the command bytes only; the header bytes are not included. The byte sum
        /// wraps modulo 256. For example, 10 20 sums to 0x30, and ~0x30 + 1 = 0xD0, so all the
        /// bytes plus the checksum add to 0.
        /// </summary>
        byte TwosComplement(byte[] data) {
            byte sum = 0;

            for (int i = 0; i < data.Length; i++)
                sum += data[i];

            return (byte)((~sum) + 1);
        }

        /// <summary>
        /// Blocks the calling thread for up to timeToWait ms on the shared event.
        /// </summary>
        private void Wait(int timeToWait) {
            waitEvent.WaitOne(timeToWait, false);
        }

        /// <summary>
        /// Polls every 10 ms until data is present or the time is used up. A timeout of 500 allows
        /// up to 50 polls, and a timeout of 0 returns at once.
        /// </summary>
        private void WaitForData(string macAddress, int timeout) {
            int iTimes = 0;
            int waitTime = 10;

            while (iTimes * waitTime < timeout && !DataPresent(macAddress)) {
                Wait(waitTime);
                iTimes += 1;
            }
        }

        /// <summary>
        /// On the COM port this may open the port. Any error counts as no data.
        /// </summary>
        private bool DataPresent(string macAddress) {
            if( cobraBus )
                return pass.BytesToRead( macAddress ) > 0;

            // ethernet
            try
            {
                if( !comPort.IsOpen )
                    comPort.Open();
                return comPort.BytesToRead > 0;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Clears both the bridge's buffer for this MAC and, when it is open, the COM port's input.
        /// </summary>
        public void RxFlush(string macAddress)
        {
            pass.RxFlush(macAddress);
            if (comPort != null && comPort.IsOpen)
                comPort.DiscardInBuffer();
        }

        /// <summary>
        /// The packet is 133 bytes, or 261 when useBW3 is set (2 more on the serial link). The
        /// payload is the packet minus 5 framing bytes (7 on serial), copied from offset 4 (6), so
        /// 128 or 256 bytes. A 128-byte answer is accepted even when 256 were asked for. The ADC
        /// is stopped around the read and started again before the result is checked.
        /// </summary>
        public bool ReadHardwareData(string macAddress, byte column, bool useBW3, out byte[] hardwareData) {
            // On the serial link the reply carries three device-id bytes for the column byte, so
            // it is 2 bytes longer and the payload starts at 6, as in the preset overloads.
            bool cobraType = cobraBus || macAddress == "00000000";
            // For example, on the bridge with useBW3 a 261-byte reply is asked for; a 133-byte
            // reply is also accepted.
            int type1Size = cobraType ? 133 : 135; // calrilix : ethernet
            int hardwarePacketSize = useBW3 ? type1Size + 128 : type1Size;
            DisableADC(macAddress, column);
            Wait(100);
            Send(macAddress, column, Command.ReadHardwareData);

            WaitForData(macAddress, 150);
            byte[] rawData = ReadPacket(macAddress, hardwarePacketSize, true);
            EnableADC(macAddress, column);
            // Any length other than the short size keeps the requested size, so a partial long
            // reply fails the length check below.
            hardwarePacketSize = rawData.Length == type1Size ? type1Size : hardwarePacketSize;
            // The output array is always created, zero-filled and sized from the chosen packet
            // size, so callers get a non-null buffer even when false is returned.
            hardwareData = new byte[hardwarePacketSize - (cobraType ? 5 : 7)];

            if (rawData.Length != hardwarePacketSize) return false;

            for (int i = 0; i < hardwareData.Length; i++) {
                hardwareData[i] = rawData[(cobraType ? 4 : 6) + i];
            }

            return true;
        }
        
        
        /// <summary>
        /// Same sizes, payload offsets and ADC handling as ReadHardwareData; only the command
        /// differs.
        /// </summary>
        public bool ReadHardwareExtraData(string macAddress, byte column, bool useBW3, out byte[] hardwareData) {
            // On the serial link the reply carries three device-id bytes for the column byte, so
            // it is 2 bytes longer and the payload starts at 6, as in the preset overloads.
            bool cobraType = cobraBus || macAddress == "00000000";
            int type1Size = cobraType ? 133 : 135; // calrilix : ethernet
            int hardwarePacketSize = useBW3 ? type1Size + 128 : type1Size;
            DisableADC(macAddress, column);
            Wait(100);
            Send(macAddress, column, Command.ReadHardwareExtraData);

            WaitForData(macAddress, 150);

            byte[] rawData = ReadPacket(macAddress, hardwarePacketSize, true);
            EnableADC(macAddress, column);
            // As in ReadHardwareData: a short-size reply is accepted as 128 bytes, and any other
            // length fails with a zero-filled buffer.
            hardwarePacketSize = rawData.Length == type1Size ? type1Size : hardwarePacketSize;
            hardwareData = new byte[hardwarePacketSize - (cobraType ? 5 : 7)];
            if (rawData.Length != hardwarePacketSize) return false;

            for (int i = 0; i < hardwareData.Length; i++) {
                hardwareData[i] = rawData[(cobraType ? 4 : 6) + i];
            }

            return true;
        }

        /// <summary>
        /// The payload starts at offset 4 (6 on the serial link, whose reply carries three device-id
        /// bytes) and the last byte of the packet is left out. A short but non-empty reply still
        /// returns true, with the rest of the 256 bytes zero.
        /// </summary>
        public bool ReadHardwareFPData(string macAddress, byte column, out byte[] hardwareData) {
            // The skip also sets the requested length, 257 + skip: 261 on the bridge, 263 on the
            // COM port.
            int skip = cobraBus || macAddress == "00000000" ? 4 : 6;
            DisableADC(macAddress, column);
            Wait(100);
            Send(macAddress, column, Command.ReadHardwareExtraDataFP);

            WaitForData(macAddress, 350);
            byte[] rawData = ReadPacket(macAddress, 257 + skip, true);
            EnableADC(macAddress, column);
            hardwareData = new byte[256];
            if (rawData.Length == 0) return false;

            // Copies from skip up to, but not including, the last received byte. A full 261-byte
            // bridge reply yields bytes 4 to 259, which is exactly 256.
            for (int i = skip; i < rawData.Length - 1; i++) {
                hardwareData[i - skip] = rawData[i];
            }
            return true;
        }
        
        /// <summary>
        /// Reads ten presets, starting at startPreset, with the ADC off for the whole sweep. Each
        /// inner list holds three arrays: hardware data, extra data and the DSP block at address 5.
        /// Sizes and offsets are the bridge ones (133/261 bytes, payload from 4; DSP 263 bytes,
        /// payload from 6).
        /// </summary>
        public List<List<byte[]>> ReadAllHardwareDataPresets(string macAddress, byte column, byte startPreset, bool useBW3) {
            List<List<byte[]>> allData = new List<List<byte[]>>();
            DisableADC(macAddress, column);
            Wait(100);
            for (byte preset = startPreset; preset < startPreset + 10; preset++) {
                int hardwarePacketSize = useBW3 ? 261 : 133;
                List<byte[]> retList = new List<byte[]>();
                byte[] command = new byte[2];

                Command.ReadHardwareData.CopyTo(command, 0);
                // Preset numbers 32 and above go out as number+1, for example 32 becomes 33.
                command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
                Send(macAddress, column, command);

                WaitForData(macAddress, 150);

                byte[] rawData = ReadPacket(macAddress, hardwarePacketSize, true);
                // A 133-byte answer is accepted as 128 bytes even when 261 were asked for.
                hardwarePacketSize = rawData.Length == 133 ? 133 : hardwarePacketSize;
                byte[] hardwareData = new byte[hardwarePacketSize - 5];
                int byteIndex = 0;
                // The copy runs only when the reply has the chosen size. Otherwise the array stays
                // all zero, with no error reported.
                for (; byteIndex < hardwareData.Length && rawData.Length == hardwarePacketSize; byteIndex++) {
                    hardwareData[byteIndex] = rawData[4 + byteIndex];
                }
                retList.Add(hardwareData);
                // The requested size is reset, because the line above may have lowered it for the
                // previous reply.
                hardwarePacketSize = useBW3 ? 261 : 133;
                Command.ReadHardwareExtraData.CopyTo(command, 0);
                command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
                Send(macAddress, column, command);

                WaitForData(macAddress, 150);

                rawData = ReadPacket(macAddress, hardwarePacketSize, true);
                hardwarePacketSize = rawData.Length == 133 ? 133 : hardwarePacketSize;
                hardwareData = new byte[hardwarePacketSize - 5];
                byteIndex = 0;
                for (; byteIndex < hardwareData.Length && rawData.Length == hardwarePacketSize; byteIndex++) {
                    hardwareData[byteIndex] = rawData[4 + byteIndex];
                }

                retList.Add(hardwareData);

                List<byte> dspCommand = new List<byte>();

                dspCommand.AddRange(Command.ReadDspPresetData);
                dspCommand.Add(preset);
                // This sweep always reads DSP address 5, while ReadDSPPresetData takes the address
                // as a parameter.
                dspCommand.Add(0x05);
                dspCommand.Add(0x00);

                Send(macAddress, column, dspCommand.ToArray());

                WaitForData(macAddress, 350);

                rawData = ReadPacket(macAddress, 263, true);
                byte[] dspData = new byte[256];
                byteIndex = 0;
                for (; byteIndex < dspData.Length && rawData.Length == 263; byteIndex++) {
                    dspData[byteIndex] = rawData[6 + byteIndex];
                }

                retList.Add(dspData);

                allData.Add(retList);
            }
            // The ADC is turned back on once, after all ten presets.
            EnableADC(macAddress, column);

            return allData;
        }

        /// <summary>
        /// adcToggle lets a caller skip the ADC switching, for example when several reads are
        /// grouped inside one DisableADC/EnableADC pair. Payload sizes are 128 or 256 bytes, from
        /// offset 4 on the bridge or 6 on the COM port.
        /// </summary>
        public bool ReadHardwareData(string macAddress, byte column, byte preset, bool useBW3, out byte[] hardwareData, bool adcToggle) {
            bool cobraType = cobraBus || macAddress == "00000000";
            if (adcToggle) {
                DisableADC(macAddress, column);
                Wait(150);
            }

            int hardwarePacketSize = useBW3 ? 261 : 133;

            if (!cobraType)
                hardwarePacketSize += 2;

            byte[] command = new byte[2];
            Command.ReadHardwareData.CopyTo(command, 0);
            command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
            Send(macAddress, column, command);

            WaitForData(macAddress, 500);
            byte[] rawData = ReadPacket(macAddress, hardwarePacketSize, true);
            if (adcToggle)
                EnableADC(macAddress, column);
            int type1Size = cobraType ? 133 : 135; // calrilix : ethernet
            int type2Size = cobraType ? 261 : 263; // calrilix : ethernet
            // The short reply is accepted only when the long one was asked for. For example, on
            // the COM port a 135-byte reply to a 263-byte request yields 128 bytes from offset 6.
            hardwarePacketSize = rawData.Length == type1Size && hardwarePacketSize == type2Size ? type1Size : hardwarePacketSize;
            hardwareData = new byte[hardwarePacketSize - (cobraType ? 5 : 7)]; // calrilix : ethernet

            if (rawData.Length != hardwarePacketSize) return false;
            int payloadOffset = cobraType ? 4 : 6; // calrilix : ethernet
            for (int byteIndex = 0; byteIndex < hardwareData.Length; byteIndex++) {
                hardwareData[byteIndex] = rawData[payloadOffset + byteIndex];
            }

            return true;
        }
        
        /// <summary>
        /// Same as the preset overload of ReadHardwareData, but with the extra-data command.
        /// </summary>
        public bool ReadHardwareExtraData(string macAddress, byte column, byte preset, bool useBW3, out byte[] hardwareData, bool adcToggle) {
            bool cobraType = cobraBus || macAddress == "00000000";
            if (adcToggle) {
                DisableADC(macAddress, column);
                Wait(150);
            }
            int hardwarePacketSize = useBW3 ? 261 : 133;

            if (!cobraType)
                hardwarePacketSize += 2;


            byte[] command = new byte[2];
            Command.ReadHardwareExtraData.CopyTo(command, 0);
            command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
            Send(macAddress, column, command);

            WaitForData(macAddress, 500);
            byte[] rawData = ReadPacket(macAddress, hardwarePacketSize, true);
            if (adcToggle)
                EnableADC(macAddress, column);
            int type1Size = cobraType ? 133 : 135; // calrilix : ethernet
            int type2Size = cobraType ? 261 : 263; // calrilix : ethernet
            hardwarePacketSize = rawData.Length == type1Size && hardwarePacketSize == type2Size ? type1Size : hardwarePacketSize;
            hardwareData = new byte[hardwarePacketSize - (cobraType ? 5 : 7)]; // calrilix : ethernet

            if (rawData.Length != hardwarePacketSize) return false;
            int payloadOffset = cobraType ? 4 : 6; // calrilix : ethernet
            for (int byteIndex = 0; byteIndex < hardwareData.Length; byteIndex++) {
                hardwareData[byteIndex] = rawData[payloadOffset + byteIndex];
            }
            return true;
        }

        /// <summary>
        /// The preset is mapped as elsewhere (32 and above as +1). The output is always 256 bytes,
        /// filled as far as the reply reaches, and only an empty reply returns false.
        /// </summary>
        public bool ReadHardwareFPData(string macAddress, byte column, byte preset, out byte[] hardwareData, bool adcToggle) {
            if (adcToggle) {
                DisableADC(macAddress, column);
                Wait(150);
            }
            byte[] command = new byte[2];
            Command.ReadHardwareExtraDataFP.CopyTo(command, 0);
            command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
            Send(macAddress, column, command);

            WaitForData(macAddress, 500);
            int skip = cobraBus || macAddress == "00000000" ? 4 : 6;
            byte[] rawData = ReadPacket(macAddress, 257 + skip, true);
            if (adcToggle)
                EnableADC(macAddress, column);
            hardwareData = new byte[256];
            if (rawData.Length == 0) return false;

            for (int i = skip; i < rawData.Length - 1; i++) {
                hardwareData[i - skip] = rawData[i];
            }

            return true;
        }

        /// <summary>
        /// When adcToggle is set on a column other than 0, column 0's ADC is switched off too and
        /// is switched back on last. The reply is 263 bytes with the payload from 6, or 265 from 8
        /// on the COM port. On failure dspData is null, unlike the other readers, which return
        /// zero-filled buffers.
        /// </summary>
        public bool ReadDSPPresetData(string macAddress, byte column, byte preset, byte address, out byte[] dspData, bool adcToggle) {
            if (adcToggle) {
                if (column != 0)
                    DisableADC(macAddress, 0);
                DisableADC(macAddress, column);
                Wait(150);
            }

            // For example, preset 32 is sent as 33, and 31 stays 31.
            if (preset >= 32)
                preset++;

            List<byte> command = new List<byte>();
            command.AddRange(Command.ReadDspPresetData);
            command.Add(preset);
            command.Add(address);
            command.Add(0x00);
            Send(macAddress, column, command.ToArray());

            WaitForData(macAddress, 300);
            int dataLength = 263;
            int dataOffset = 6;

            if (!cobraBus && macAddress != "00000000") {
                dataLength = 265;
                dataOffset = 8;
            }
            byte[] rawData = ReadPacket(macAddress, dataLength, true);

            if (adcToggle) {
                EnableADC(macAddress, column);
                if (column != 0)
                    EnableADC(macAddress, 0);
            }
            if (rawData.Length != dataLength) {
                dspData = null;
                return false;
            }

            dspData = new byte[256];

            for (int i = 0; i < dspData.Length; i++) {
                dspData[i] = rawData[dataOffset + i];
            }

            return true;
        }

        /// <summary>
        /// Separate disable and enable flags let a caller keep the ADC off across several reads.
        /// Returns 252 bytes from offset 6 (8 on the COM port) out of a 259-byte reply (261). On
        /// failure firData is zero-filled and false is returned.
        /// </summary>
        public bool ReadFirPresetData(string macAddress, byte column, byte preset, byte address, out byte[] firData, bool adcDisable, bool adcEnable) {
            bool cobraType = cobraBus || macAddress == "00000000";
            if (adcDisable) {
                DisableADC(macAddress, column);
                Wait(100);
            }
            List<byte> buildCommand = new List<byte>();
            buildCommand.AddRange(Command.ReadFirPresetData);
            if (preset < 32) {
                buildCommand.Add(preset);
            }
            else {
                buildCommand.Add((byte)(preset + 1));
            }
            buildCommand.Add(address);
            buildCommand.Add(0x00);
            Send(macAddress, column, buildCommand.ToArray());

            WaitForData(macAddress, 1000);

            // command length plus value length
            int dataLength = cobraType ? 259 : 261;
            byte[] rawData = ReadPacket(macAddress, dataLength, true);

            if (adcEnable) {
                EnableADC(macAddress, column);
            }

            firData = new byte[252];

            if (rawData.Length != dataLength) {
                return false;
            }

            for (int byteIndex = 0; byteIndex < firData.Length; byteIndex++) {
                firData[byteIndex] = rawData[(cobraType ? 6 : 8) + byteIndex];
            }

            return true;
        }

        // sadly synchronous but I don't see how to thread it
        public bool ReadFirData(string macAddress, byte column, out byte[] firData, bool adcDisable, bool adcEnable)
        {
            if (adcDisable)
            {
                DisableADC(macAddress, column);
                Wait(100);
            }

            firData = null;

            // The bridge input for this MAC is flushed on both transports, before the request.
            pass.RxFlush(macAddress);
            Wait(50);

            Send(macAddress, column, Command.ReadFirData);

            int addressPacketAddition = cobraBus ? 1 : 3; // calrilix : ethernet
            int firValuesBasePacketSize = 9 + addressPacketAddition;
            // The reply is 4008 fixed-size packets: 4008 × 10 = 40080 bytes on the bridge, or 4008
            // × 12 = 48096 on the COM port.
            int firValuesTotalPacketSize = firValuesBasePacketSize * 4008;

            // A fixed pause before any reading: 40 s on the bridge, 10 s on the COM port.
            Wait(cobraBus ? 40000 : 10000); // calrilix : ethernet

            if (cobraBus) {
                int lastByteCount = 0;

                // Polls once a second while the byte count keeps growing, and stops at the full
                // size or at the first poll with no growth. If nothing has arrived, the first
                // check already stops it. DoEvents keeps the calling thread's window messages
                // flowing meanwhile.
                while (pass.BytesToRead(macAddress) < firValuesTotalPacketSize) {
                    int byteCount = pass.BytesToRead(macAddress);

                    if (byteCount == lastByteCount)
                        break;

                    lastByteCount = pass.BytesToRead(macAddress);
                    System.Windows.Forms.Application.DoEvents();
                    Wait(1000);
                }
            }

            // read bytes until expected length
            byte[] rawData = ReadPacket(macAddress, firValuesTotalPacketSize, true);

            if (adcEnable)
            {
                EnableADC(macAddress, column);
            }

                if (rawData.Length != firValuesTotalPacketSize) return false;

                firData = new byte[12024];

                // Takes three bytes per packet, starting at offset 6 on the bridge or 8 on the COM
                // port. Packet i's bytes are at 10i+6 to 10i+8 on the bridge, for example 16 to 18
                // for i = 1. The result is 4008 × 3 = 12024 bytes.
                int skip = 5 + addressPacketAddition;
                for (int i = 0; i < 4008; i++)
                {
                    firData[ i * 3 ]     = rawData[ firValuesBasePacketSize * i + skip ];
                    firData[ i * 3 + 1 ] = rawData[ firValuesBasePacketSize * i + skip + 1 ];
                    firData[ i * 3 + 2 ] = rawData[ firValuesBasePacketSize * i + skip + 2 ];
                }

                return true;
        }

        /// <summary>
        /// Uses the bridge framing on both transports (133 bytes each, payload from offset 4). Both
        /// 128-byte arrays are always created, and both replies must be complete for true.
        /// </summary>
        public bool ReadAllHardwareData(string macAddress, byte column, out byte[] hardwareData, out byte[] hardwareExtraData) {
            Send(macAddress, column, Command.ReadHardwareData);

            WaitForData(macAddress, 500);

            byte[] rawData = ReadPacket(macAddress, 133, true);

            Send(macAddress, column, Command.ReadHardwareExtraData);

            WaitForData(macAddress, 500);

            byte[] rawExtraData = ReadPacket(macAddress, 133, true);

            EnableADC(macAddress, column);
            hardwareData = new byte[128];
            hardwareExtraData = new byte[128];
            if ( rawData.Length != 133
            || rawExtraData.Length != 133 )
                return false;

            int byteIndex;
            for( byteIndex = 0; byteIndex < hardwareData.Length; byteIndex++ )
            {
                hardwareData[ byteIndex ] = rawData[ 4 + byteIndex ];
            }

            for( byteIndex = 0; byteIndex < hardwareExtraData.Length; byteIndex++ )
            {
                hardwareExtraData[ byteIndex ] = rawExtraData[ 4 + byteIndex ];
            }

            return true;
        }



        public void StoreToEEPROM(string macAddress, byte column) {
            // Counts down from the given column to 0. Decrementing a byte 0 wraps to 255, which
            // ends the loop, so column 3 handles 3, 2, 1 and then 0.
            for (; column < 255; column--) {
                StartListening(macAddress, column);
                EnableMainLoop(macAddress, column);
                Send(macAddress, column, Command.StoreToEEPROM);
            }
        }

        /// <summary>
        /// The whole data array goes in one frame, between an ADC off and an ADC on, with no reply
        /// read.
        /// </summary>
        public void WriteFIRData(string macAddress, byte column, byte[] data) {
            DisableADC(macAddress, column);
            Send(macAddress, column, ArrayMerge(Command.WriteFirData, data));
            EnableADC(macAddress, column);
        }

        /// <summary>
        /// Stops every other column among 0 to 3 from listening, then makes up to three attempts,
        /// each sending the whole FIR data and waiting up to 20 s for any reply. The other columns
        /// are started again at the end. worker must have WorkerReportsProgress set, or
        /// ReportProgress throws.
        /// </summary>
        public bool WriteFIRData(string macAddress, byte column, byte[] data, BackgroundWorker worker)
        {
            if( DEBUG )
            {
                string fn = AppDomain.CurrentDomain.BaseDirectory + @"BeamWare FIR Write_tri_" + macAddress + "-" + column.ToString("X2") + " " + DateTime.Now.ToShortDateString().Replace("/", "-") + " - " + DateTime.Now.ToLongTimeString().Replace(":", ";") + ".fir";
                StreamWriter fs = File.CreateText(fn);
                int firLength = 501;
                int numBanks = 8;

                // The filter count is the data length divided by 8 × 501 × 3 = 12024, so 24048
                // bytes give filters=2. Only the first 8 banks of 501 values are written, each
                // 3-byte group shown divided by 2^23.
                fs.WriteLine( "filters=" + (data.Length / (numBanks * firLength * 3)).ToString());

                for (int bank = 0; bank < numBanks; bank++)
                {
                    string line = "";
                    for (int sample = 0; sample < firLength; sample++)
                    {
                        int index = ((bank * firLength) + sample) * 3;
                        tribyte val = new tribyte(data[index], data[index + 1], data[index + 2]);
                        line = line + (sample == 0 ? "" : " ") + (val.dezimal / (float)(1 << 23)).ToString("E6"); 
                    }
                    fs.WriteLine( line );
                }
                fs.Close();
            }

            byte columnIndex;
            for( columnIndex = 0; columnIndex < 4; columnIndex++ )
            {
                if( columnIndex == column )
                {
                    StartListening(macAddress, columnIndex);
                }
                else
                {
                    StopListening(macAddress, columnIndex);
                }
            }

            bool success = false;
            for (int attemptNum = 0; attemptNum < 3; attemptNum++ )
            {
                // The target column's main loop is disabled before every attempt.
                DisableMainLoop( macAddress, column );

                DateTime startTime = DateTime.Now;

                // send FIR data
                Send(macAddress, column, ArrayMerge(Command.WriteFirData, data));

                if( DEBUG && fd != null )
                {
                    fd.WriteLine("###FIR DATA");
                    for (int i = 0; i < 8; i++)
                    {
                        fd.WriteLine("####Bank #" + (i+1 ).ToString());
                        for (int j = 0; j < 501 ; j++)
                        {
                            StringBuilder sb = new StringBuilder();
                            for (int k = 0; k < 3; k++)
                            {
                                sb.Append(data[ i * 501 + j * 3 + k].ToString("X2") + ", ");
                            }
                            fd.WriteLine( sb );
                        }
                    }
                }

                // Wait for the wtiteFIR command from the Iconyx 3.  Timeout = 20 seconds

                bool repetitiveImage = false;
                int progressBarValue = 0;
                while (!repetitiveImage)
                {
                    // Any non-empty reply counts as success; its content is not checked. Each
                    // empty read takes about 250 ms before the 400 ms pause.
                    byte[] dataWritten = ReadPacket(macAddress, 6, true);
                    if (dataWritten.Length != 0)
                    {
                        worker.ReportProgress( 100, "Writing FIR Data to Column " + column.ToString() + Environment.NewLine + "[" + macAddress + "]" );
                        System.Windows.Forms.Application.DoEvents();
                        // Setting the attempt counter to 3 ends the outer loop after this one, so
                        // no further attempts are sent.
                        attemptNum = 3;
                        repetitiveImage = true;
                        success = true;
                    }
                    else
                    {
                        // The progress value cycles 2, 4, … 98, 0 while waiting.
                        progressBarValue += 2;
                        progressBarValue %= 100;
                        worker.ReportProgress( progressBarValue, 
                                "Writing FIR Data to Column " + column.ToString() + Environment.NewLine + "[" + macAddress + "]");
                        Wait(400);	// Wait for 400 ms to let the communications send data to GUI.
                        System.Windows.Forms.Application.DoEvents();
                        // Compares only the seconds part of the elapsed time, which is enough
                        // here, because the loop ends as soon as it passes 20.
                        if ((DateTime.Now - startTime).Seconds > 20) // after 20 seconds assume the image is not stable and don't try to send it again.
                        {
                            repetitiveImage = true;
                        }
                    }
                }
            }

            // Only the other columns are started again; the target was started before the
            // attempts.
            for (columnIndex = 0; columnIndex < 4; columnIndex++)
            {
                if (columnIndex != column)
                {
                    StartListening(macAddress, columnIndex);
                }
            }

            return success;
        }

        
        /// <summary>
        /// Unlike the preset overload, this erases the sector first, which waits 1 s, before
        /// writing. 250 ms is then allowed for the write.
        /// </summary>
        public void WriteHardwareData(string macAddress, byte column, byte[] data) {
            DisableADC(macAddress, column);
            EraseSector(macAddress, column);
            Send(macAddress, column, ArrayMerge(Command.WriteHardwareData, data));
            Wait(250);
            EnableADC(macAddress, column);
        }

        public void WriteHardwareExtraData(string macAddress, byte column, byte[] data) {
            DisableADC(macAddress, column);
            Send(macAddress, column, ArrayMerge(Command.WriteHardwareExtraData, data));
            Wait(250);
            EnableADC(macAddress, column);
        }

        public void WriteHardwareFPData(string macAddress, byte column, byte[] data) {
            DisableADC(macAddress, column);
            Send(macAddress, column, ArrayMerge(Command.WriteHardwareExtraDataFP, data));
            Wait(300);
            EnableADC(macAddress, column);
        }

        /// <summary>
        /// Each of columns 0 to 3 shows preset % 10, so preset 12 shows 2; each digit change
        /// switches that column's ADC itself. The execute command carries no preset number. About
        /// 15 s is then allowed before the ADC comes back. Always returns true.
        /// </summary>
        public bool SelectPreset(string macAddress, byte column, byte preset) {
            for (byte index = 0; index < 4; index++) {
                ChangeSevenSegmentDigit(macAddress, index, preset);
            }
            DisableADC(macAddress, column);
            Send(macAddress, column, Command.ExecutePreset);
            Wait(15000);
            EnableADC(macAddress, column);
            Wait(100);
            return true;
        }

        public bool ChangeSevenSegmentDigit(string macAddress, byte column, byte digit) {
            // The digit is added to the second byte of the base command, so 27 becomes 7 and adds
            // 7. Always returns true.
            digit %= 10;
            byte[] command = new byte[2];
            Command.PresetBase.CopyTo(command, 0);
            command[1] += digit;
            DisableADC(macAddress, column);
            Send(macAddress, column, command);
            Wait(175);
            EnableADC(macAddress, column);
            return true;
        }

        public void ResetDefaultPreset(string macAddress, byte column) {
            Send(macAddress, column, Command.ResetDefaultPreset);
            Wait(50);
        }

        /// <summary>
        /// Picks the description file from the first threshold the version is below, then lets
        /// Preset read the values. For example, 1.1 loads IconyxLegacy.xml, 2.45 loads
        /// Iconyx_v2.xml, 2.8 loads Iconyx_v2.5.xml and 9.0 loads Iconyx_v4.1.xml.
        /// </summary>
        public bool ReadPresetDSPData(string IP, ref Semaphore sema, double version) {
            if (version < 1.2) {
                preset.LoadXMLFile(Application.StartupPath + "\\IconyxLegacy.xml");
            }
            else if (version < 1.25) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v1.20.xml");
            }
            else if (version < 2.15) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v1.25.xml");
            }
            else if (version < 2.4) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v1.60.xml");
            }
            else if (version < 2.5) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v2.xml");
            }
            else if (version < 2.6) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v2.5.xml");
            }
            else if (version < 2.7) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v2.6.xml");
            }
            else if (version < 3) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v2.5.xml");
            }
            else if (version < 8.31) {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v4.xml");
            }
            else {
                preset.LoadXMLFile(Application.StartupPath + "\\Iconyx_v4.1.xml");
            }

            return preset.ReadTheValues(IP, ref sema);
        }

        /// <summary>
        /// On the bridge, the other columns stop listening during the write; the loop at the end
        /// starts them again on both transports. The DSP sector for the preset is erased, with a 2
        /// s wait, before Preset stores its values.
        /// </summary>
        public void WritePresetDSPData(string macAddress, byte column, byte presetNum) {
            byte columnIndex = 0;
            for (; columnIndex < 4; columnIndex++) {
                if (cobraBus) {
                    if (columnIndex == column) {
                        StartListening(macAddress, columnIndex);
                    }
                    else {
                        StopListening(macAddress, columnIndex);
                    }
                }
            }
            ChangeSevenSegmentDigit(macAddress, column, (byte)(presetNum % 10));
            DisableADC(macAddress, column);
            EraseDSPSector(macAddress, column, presetNum);
            preset.StoreTheValues(macAddress, column, presetNum);

            // Presets 10 to 29 are also stored at preset+10, so 15 is stored at 15 and 25, and 29
            // at 29 and 39.
            if (presetNum > 9 && presetNum < 30) {
                EraseDSPSector(macAddress, column, (byte)(presetNum + 10));
                preset.StoreTheValues(macAddress, column, (byte)(presetNum + 10));
            }

            Wait(1000);
            EnableADC(macAddress, column);
            columnIndex = 0;
            for (; columnIndex < 4; columnIndex++) {
                if (columnIndex != column) {
                    StartListening(macAddress, columnIndex);
                }
            }
        }

        /// <summary>
        /// Reads back each block that Preset holds, at address 0, 1, 2 and so on, with up to three
        /// tries each. It fails on a read that never succeeds or on any differing byte. A block
        /// whose length is not 256 is not compared. Convert.ToByte throws OverflowException past
        /// 256 blocks.
        /// </summary>
        public bool CheckPresetDSPData(string macAddress, byte column, byte presetNum) {
            List<byte[]> dataSent = preset.GiveTheValues();
            for (int index = 0; index < dataSent.Count; index++) {
                byte[] dataRead = null;
                for (int tries = 0; tries < 3; tries++) {
                    if (ReadDSPPresetData(macAddress, column, presetNum, Convert.ToByte(index), out dataRead, true)) {
                        break;
                    }
                }

                if (dataRead != null) {
                    if (dataRead.Length == dataSent[index].Length) {
                        try {
                            for (int j = 0; j < dataRead.Length; j++) {
                                if (dataRead[j] != dataSent[index][j]) return false;
                            }
                        }
                        catch {
                            return false;
                        }
                    }

                }
                else {
                    return false;
                }

            }
            return true;
        }

        /// <summary>
        /// For example, preset 25 is written as 25 and again as 35, which goes out as 36. Preset 5
        /// is written once. Preset 32 goes out as 33 and again as 43.
        /// </summary>
        public void WriteHardwareData(string macAddress, byte column, byte preset, byte[] data) {
            DisableADC(macAddress, column);
            byte[] command = new byte[2];

            Command.WriteHardwareData.CopyTo(command, 0);
            command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
            Send(macAddress, column, ArrayMerge(command, data));
            Wait(250);

            // Presets above 9 are also written to preset+10, with the same shift for 32 and above.
            if (preset > 9) {
                command[1] = preset + 10 >= 32 ? (byte)(preset + 11) : (byte)(preset + 10);
                Send(macAddress, column, ArrayMerge(command, data));
                Wait(250);
            }

            EnableADC(macAddress, column);
        }

        /// <summary>
        /// The same numbering and second copy for presets above 9 as the preset overload of
        /// WriteHardwareData. There is no sector erase first.
        /// </summary>
        public void WriteHardwareExtraData(string macAddress, byte column, byte preset, byte[] data) {
            DisableADC(macAddress, column);
            byte[] command = new byte[2];
            Command.WriteHardwareExtraData.CopyTo(command, 0);
            command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
            Send(macAddress, column, ArrayMerge(command, data));
            Wait(250);

            if (preset > 9) {
                command[1] = preset + 10 >= 32 ? (byte)(preset + 11) : (byte)(preset + 10);
                Send(macAddress, column, ArrayMerge(command, data));
                Wait(250);
            }
            EnableADC(macAddress, column);
        }

        /// <summary>
        /// Same numbering and duplication rule as the other preset writes, with 250 ms after each
        /// send.
        /// </summary>
        public void WriteHardwareFPData(string macAddress, byte column, byte preset, byte[] data) {
            DisableADC(macAddress, column);
            byte[] command = new byte[2];
            Command.WriteHardwareExtraDataFP.CopyTo(command, 0);
            command[1] = preset >= 32 ? (byte)(preset + 1) : preset;
            Send(macAddress, column, ArrayMerge(command, data));

            Wait(250);
            if (preset > 9) {
                command[1] = preset + 10 >= 32 ? (byte)(preset + 11) : (byte)(preset + 10);
                Send(macAddress, column, ArrayMerge(command, data));
                Wait(250);
            }
            EnableADC(macAddress, column);
        }

        /// <summary>
        /// Preset numbers 32 and above go out as number+1, as in ReadDSPPresetData.
        /// </summary>
        public bool WriteDSPDataBlock(string macAddress, byte column, byte preset, byte address, byte[] data) {
            // Column 0's ADC is switched off before the target's and switched back on after it.
            // 275 ms is allowed for the write. Always returns true.
            if (column != 0)
                DisableADC(macAddress, 0);
            DisableADC(macAddress, column);
            List<byte> command = new List<byte>();
            command.AddRange(Command.WriteDspPresetData);
            command.Add(preset >= 32 ? (byte)(preset + 1) : preset);
            command.Add(address);
            command.Add(0x00);
            command.AddRange(data);
            Send(macAddress, column, command.ToArray());
            Wait(275);
            EnableADC(macAddress, column);
            if (column != 0)
                EnableADC(macAddress, 0);
            return true;
        }

        /// <summary>
        /// Shows preset % 10 on the column and sends one block; 252-byte data fills it. No readback
        /// is done, and true is always returned.
        /// </summary>
        public bool WritePresetFIRData(string macAddress, byte column, byte preset, byte address, byte[] data) {
            ChangeSevenSegmentDigit(macAddress, column, (byte)(preset % 10));
            DisableADC(macAddress, column);
            List<byte> command = new List<byte>();
            command.AddRange(Command.WriteFirPresetData);
            if (preset < 32) {
                command.Add(preset);
            }
            else {
                command.Add((byte)(preset + 1));
            }
            command.Add(address);
            command.Add(0x00);
            command.AddRange(data);
            Send(macAddress, column, command.ToArray());
            Wait(275);
            EnableADC(macAddress, column);
            return true;
        }

        /// <summary>
        /// Writes the queued FIR chunks in blocks, at addresses counting up from 128. Only the
        /// target column listens meanwhile, and column 0's ADC is also off when the target is
        /// another column. Every so often a block is read back and compared, and a mismatch or
        /// failed read stops the write and returns false.
        /// </summary>
        public bool WritePresetFIRData(string macAddress, byte column, byte preset, Queue<byte[]> firCommands, BackgroundWorker worker) {
            int size = firCommands.Count;
            byte address = 128;
            List<byte> command = new List<byte>();

            // fail silently (since the code will run anyway
            try {
                // A thread's Name can be set only once, so on a reused thread this throws, and the
                // error is ignored.
                System.Threading.Thread.CurrentThread.Name = "Preset FIR Write Thread";
            }
            catch (Exception) { }

            if (column != 0)
                DisableADC(macAddress, 0);

            byte columnIndex = 0;
            for (; columnIndex < 4; columnIndex++) {
                if (columnIndex == column) {
                    StartListening(macAddress, columnIndex);
                }
                else {
                    StopListening(macAddress, columnIndex);
                }
            }
            ChangeSevenSegmentDigit(macAddress, column, (byte)(preset % 10));
            DisableADC(macAddress, column);
            bool success = true;
            int progress = 0;

            while (firCommands.Count > 0 && success) {
                command.AddRange(Command.WriteFirPresetData);
                if (preset < 32) {
                    command.Add(preset);
                }
                else {
                    command.Add((byte)(preset + 1));
                }
                command.Add(address);
                command.Add(0x00);

                // Takes up to 36 queued chunks per block; the last block may take fewer.
                for (int unit = 0; unit < 36 && firCommands.Count > 0; unit++) {
                    command.AddRange(firCommands.Dequeue());
                }
                // Pads the block to 258 bytes with FF. A block that is already longer is left as
                // it is.
                while (command.Count < 258) {
                    command.Add(0xFF);
                }

                Send(macAddress, column, command.ToArray());

                if (worker != null) {
                    // Progress is the share of chunks already taken, and it is reported only when
                    // it grows. With 144 chunks, the first block leaves 108, giving 100 - 75 = 25,
                    // and the second leaves 72, giving 50.
                    int progressNote = (100 - (int)Math.Floor(((float)firCommands.Count / size) * 100));
                    if (progressNote > progress) {
                        progress = progressNote;
                        worker.ReportProgress(progress, "Writing Preset FIR Data to Column " + column.ToString() + Environment.NewLine + "[" + macAddress + "]");
                        Application.DoEvents();
                    }
                }

                // 300 ms after each block, plus 50 ms for any column other than 0.
                Wait(300);

                if( column > 0 )
                    Wait( 50 );

                byte[] readback = null;

                // Reads back only when the number of chunks taken is a multiple of 360, such as
                // after the tenth full block. With fewer than 360 chunks, no block is checked.
                if( ( size - firCommands.Count ) % 360 == 0 )
                {
                    if( ReadFirPresetData( macAddress, column, preset, address, out readback, false, false ) )
                    {
                        // Skips the first 6 bytes of the sent block. For a 258-byte block that
                        // leaves 252 bytes, which lines up with the 252 bytes ReadFirPresetData
                        // returns.
                        for( int i = 6; i < command.Count; i++ )
                        {
                            if( command[ i ] != readback[ i - 6 ] )
                            {
                                success = false;
                                break;
                            }
                        }
                    }
                    else
                    {
                        success = false;
                        break;
                    }
                }
                // The list is cleared and reused for the next block at the next address.
                command.Clear();
                address++;
            }

            EnableADC(macAddress, column);
            if (column != 0)
                EnableADC(macAddress, 0);

            columnIndex = 0;
            for (; columnIndex < 4; columnIndex++) {
                if (columnIndex != column) {
                    StartListening(macAddress, columnIndex);
                }
            }
            return success;
        }

        /// <summary>
        /// 125 ms is allowed after the command. Flash writes in this class call this first and
        /// EnableADC after.
        /// </summary>
        public void DisableADC(string macAddress, byte column) {
            Send(macAddress, column, Command.DisableADC);
            Wait(125);
        }

        /// <summary>
        /// 200 ms is allowed after the command, before anything else is sent.
        /// </summary>
        public void EnableADC(string macAddress, byte column) {
            Send(macAddress, column, Command.EnableADC);
            Wait(200);
        }

        public void DisableMainLoop(string macAddress, byte column) {
            Send(macAddress, column, Command.DisableMainLoop);
            Wait(100);
        }

        public void EnableMainLoop(string macAddress, byte column) {
            Send(macAddress, column, Command.EnableMainLoop);
            Wait(100);
        }

        public void EraseFlash(string macAddress, byte column) {
            Send(macAddress, column, Command.EraseFlash);
        }

        /// <summary>
        /// 1 s is allowed for the erase; the sector is fixed by the command constant.
        /// </summary>
        public void EraseSector(string macAddress, byte column) {
            Send(macAddress, column, Command.EraseSector);
            Wait(1000);
        }

        /// <summary>
        /// The sector is the decade's base plus twice the last digit, and the next lines push two
        /// ranges up by 0x10. For example, preset 3 gives 0x23 and preset 15 gives 0x3B. Preset 26
        /// gives 0x51, moved to 0x61. Preset 41 gives 0xC1, and preset 49 gives 0xD1, moved to
        /// 0xE1.
        /// </summary>
        public void EraseDSPSector(string macAddress, byte column, byte preset) {
            byte baseSector = 0x1D;

            if (preset >= 10)
                baseSector = 0x31;
            if (preset >= 20)
                baseSector = 0x45;
            if (preset >= 30)
                baseSector = 0x69;
            if (preset == 40)
                baseSector = 0x7D;
            if (preset >= 41)
                baseSector = 0xBF;

            byte[] command = new byte[2];
            Command.EraseSector.CopyTo(command, 0);
            command[command.Length - 1] = (byte)(baseSector + (2 * (preset % 10)));
            
            if (command[command.Length - 1] >= 0x50 && command[command.Length - 1] <= 0x60)
                command[command.Length - 1] += 0x10;
            if (command[command.Length - 1] >= 0xD1)
                command[command.Length - 1] += 0x10;
            
            Send(macAddress, column, command);

            Wait(2000);
        }

        /// <summary>
        /// Like EraseDSPSector, but with bases one higher, one base from 40 on, and the upper range
        /// starting at 0xD0. For example, preset 5 gives 0x28, and preset 27 gives 0x54, moved to
        /// 0x64. Preset 48 gives 0xD0, moved to 0xE0. 2 s is allowed for the erase.
        /// </summary>
        public void EraseFIRSector(string macAddress, byte column, byte preset, bool adcToggle) {
            if (adcToggle) {
                DisableADC(macAddress, column);
                Wait(100);
            }
            byte baseSector = 0x1E;

            if (preset >= 10)
                baseSector = 0x32;
            if (preset >= 20)
                baseSector = 0x46;
            if (preset >= 30)
                baseSector = 0x6A;
            if (preset >= 40)
                baseSector = 0xC0;


            byte[] command = new byte[2];
            Command.EraseSector.CopyTo(command, 0);
            command[command.Length - 1] = (byte)(baseSector + (2 * (preset % 10)));
            if (command[command.Length - 1] >= 0x50 && command[command.Length - 1] <= 0x60)
                command[command.Length - 1] += 0x10;
            if (command[command.Length - 1] >= 0xD0)
                command[command.Length - 1] += 0x10;
            Send(macAddress, column, command);

            Wait(2000);
            if (adcToggle)
                EnableADC(macAddress, column);
        }

        public void EraseSavedData(string macAddress, byte column) {
            Send(macAddress, column, Command.EraseSavedOnly);
        }

        /// <summary>
        /// 10 ms is allowed after each listening command. The multi-column writes above use this
        /// and StopListening so that only the target column acts.
        /// </summary>
        public void StartListening(string macAddress, byte column) {
            Send(macAddress, column, Command.StartCmdListening);
            Wait(10);
        }

        public void StopListening(string macAddress, byte column) {
            Send(macAddress, column, Command.StopCmdListening);
            Wait(10);
        }

        public void BringUnitsAlive(string macAddress) {
            // Counts down from column 3 to 0; decrementing a byte 0 wraps to 255 and ends the
            // loop. Each column starts listening, then gets its ADC and main loop back on.
            for (byte column = 3; column < 255; column--) {
                StartListening(macAddress, column);
                EnableADC(macAddress, column);
                EnableMainLoop(macAddress, column);
            }
        }
    }
}
