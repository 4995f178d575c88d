/*
 * Holds the byte sequences for each device command, plus test-tone address and value bytes and a
 * gain lookup table, as public static fields read through the type name. Most command arrays are
 * two bytes: a leading 2 followed by a code that picks the action. The others use a different
 * leading byte or a different length. Every array is one shared, writable instance, so changing an
 * element changes that command for every later caller in the process.
 */
namespace IconyxCommunication
{
    internal sealed class Command
    {
        /// <summary>
        /// One byte only, like SendDelay, SendRevisionNumber and SendVolume below, so the constant
        /// itself carries nothing after the command byte.
        /// </summary>
        public static byte[] BootLoaderWrite = new byte[] { 3 };
        public static byte[] CheckMicrocontrollerOnline = new byte[] { 2, 28 };
        /// <summary>
        /// Pairs with InvertPolarity (0xa6), one code higher.
        /// </summary>
        public static byte[] ClearInvertPolarity = new byte[] { 2, 0xa5 }; //165
        /// <summary>
        /// The enable and disable codes sit next to each other: ADC 0x98/0x99, main loop 0x9a/0x9b,
        /// display 0x9f/0x9e and dots 0x95/0x94. The disable code is the lower one for the first
        /// two pairs and the higher one for the last two.
        /// </summary>
        public static byte[] DisableADC = new byte[] { 2, 0x98 }; //152
        public static byte[] DisableMainLoop = new byte[] { 2, 0x9a }; //154
        public static byte[] DisableSevenSegmentDisplay = new byte[] { 2, 0x9f }; //159
        public static byte[] DisableSevenSegmentDots = new byte[] { 2, 0x95 }; //149
        public static byte[] EnableADC = new byte[] { 2, 0x99 }; //153
        public static byte[] EnableMainLoop = new byte[] { 2, 0x9b }; //155
        public static byte[] EnableSevenSegmentDisplay = new byte[] { 2, 0x9e }; //158
        public static byte[] EnableSevenSegmentDots = new byte[] { 2, 0x94 }; //148
        public static byte[] EnableTestHighChannels = new byte[] { 2, 0x93 }; //147
        public static byte[] EnableTestLowChannels = new byte[] { 2, 0x92 }; //146
        public static byte[] EraseAppCodeAndSaved = new byte[] { 2, 0xa0 }; //160
        public static byte[] EraseAppCodeOnly = new byte[] { 2, 0x60 }; //96
        public static byte[] EraseFlash = new byte[] { 2, 3 };
        public static byte[] EraseSavedOnly = new byte[] { 2, 0xdb }; //219
        public static byte[] EraseSector = new byte[] { 2, 0xa0 };
        public static byte[] ExecutePreset = new byte[] { 2, 0x90 }; //144
        /// <summary>
        /// GetDeviceStatus, GetFlashStatus, GetResetCounters, JumpToStartAddress, StopBootloader
        /// and StoreToEEPROM do not start with 2, so sending code cannot assume that every command
        /// starts with that byte.
        /// </summary>
        public static byte[] GetDeviceStatus = new byte[] { 1, 2 };
        public static byte[] GetFlashStatus = new byte[] { 5, 0 };
        public static byte[] GetMACAddress = new byte[] { 2, 0xad }; //173
        public static byte[] GetMicroC_Assembly = new byte[] { 2, 10 };
        public static byte[] GetMicroC_BLVersionNumber = new byte[] { 0, 0 };
        public static byte[] GetPowerSupplyVals = new byte[] { 2, 0x9c }; //156
        public static byte[] GetResetCounters = new byte[] { 0x20, 2 };
        public static byte[] GetSampleRateConverterRegisters = new byte[] { 2, 220 };
        public static byte[] InvertPolarity = new byte[] { 2, 0xa6 }; //166
        public static byte[] JumpToStartAddress = new byte[] { 4, 0 };
        public static byte[] LockButtons = new byte[] { 2, 11 };
        public static byte[] PresetBase = new byte[] { 2, 0x80 }; //128
        /// <summary>
        /// At six bytes this is the longest command array. The 0x2a-led arrays run from two to six
        /// bytes, so code that sends them cannot assume a fixed command size.
        /// </summary>
        public static byte[] ReadFirData = new byte[] { 0x2a, 0x52, 0xb2, 4, 6, 0 };
        /// <summary>
        /// Hardware data reads and writes share 0x20 as the second byte and differ only in the
        /// first: read 4 and write 3, extra 9 and 10, extra FP 14 and 13.
        /// </summary>
        public static byte[] ReadHardwareData = new byte[] { 4, 0x20 };
        public static byte[] ReadHardwareExtraData = new byte[] { 9, 0x20 };
        public static byte[] ReadHardwareExtraDataFP = new byte[] { 14, 0x20 };
        /// <summary>
        /// The preset reads use 0xb7 and 0xb9 as their third byte, one above the matching preset
        /// writes further down (0xb6 and 0xb8).
        /// </summary>
        public static byte[] ReadDspPresetData = new byte[] { 0x2a, 0x72, 0xb7 };
        public static byte[] ReadFirPresetData = new byte[] { 0x2a, 0x72, 0xb9 };
        public static byte[] ResetBoard = new byte[] { 2, 9 };
        public static byte[] ResetDefaultPreset = new byte[] { 2, 20 };
        public static byte[] SaveDelay = new byte[] { 2, 0x1a }; //26
        public static byte[] SaveSevenSegDefault = new byte[] { 2, 0xa7 }; //167
        public static byte[] SaveSevenSegDots = new byte[] { 2, 0xae }; //174
        public static byte[] SaveVolume = new byte[] { 2, 0x18 }; //24
        public static byte[] SendDelay = new byte[] { 7 };
        public static byte[] SendRevisionNumber = new byte[] { 8 };
        public static byte[] SendVolume = new byte[] { 6 };
        public static byte[] SetCodec48k = new byte[] { 2, 13 };
        public static byte[] SetCodec96k = new byte[] { 2, 14 };
        public static byte[] SetWinkLedOff = new byte[] { 2, 8 };
        public static byte[] SetWinkLedOn = new byte[] { 2, 7 };
        public static byte[] SineToneCmd = new byte[] { 0x2a, 0x54 };
        public static byte[] StartCmdListening = new byte[] { 11, 2 };
        public static byte[] StopCmdListening = new byte[] { 11, 1 };
        public static byte[] StartScanOpenCoil = new byte[] { 2, 0xa8 }; //168
        public static byte[] StopScanOpenCoil = new byte[] { 2, 0xa9 }; //169
        public static byte[] StopBootloader = new byte[] { 1, 0 };
        public static byte[] StoreToEEPROM = new byte[] { 5, 5 };
        public static byte[] StoredDelay = new byte[] { 2, 0x1b }; //27
        /// <summary>
        /// This code is written in decimal (150), while its reverse is written in hex (0x97 = 151).
        /// The two codes are adjacent.
        /// </summary>
        public static byte[] SwitchAESToCalriLix = new byte[] { 2, 150 };
        public static byte[] SwitchCalriLixToAES = new byte[] { 2, 0x97 }; //151
        public static byte[] SwitchEthernetToRS485 = new byte[] { 2, 15 };
        public static byte[] SwitchRS485ToEthernet = new byte[] { 2, 0x10 };
        /// <summary>
        /// The NoSave switches use their own codes (0xab, 0xac), separate from the saving switches
        /// (15, 0x10). Which behaviour the device gets depends only on which array is sent.
        /// </summary>
        public static byte[] SwitchEthernetToRS485NoSave = new byte[] { 2, 0xab }; //171
        public static byte[] SwitchRS485ToEthernetNoSave = new byte[] { 2, 0xac }; //172
        public static byte[] SwitchToBootloader = new byte[] { 2, 0xdd }; //221
        public static byte[] ToggleInputPad = new byte[] { 2, 0x17 }; //23
        public static byte[] ToggleMute = new byte[] { 2, 0x16 }; //22
        public static byte[] ToggleRelay = new byte[] { 2, 6 };
        public static byte[] TurnRemotePowerOff = new byte[] { 2, 0x13 }; //19
        public static byte[] TurnRemotePowerOffNoFlash = new byte[] { 2, 0x11 }; //17
        public static byte[] TurnRemotePowerOn = new byte[] { 2, 0x12 }; //18
        public static byte[] UnlockButtons = new byte[] { 2, 12 };
        public static byte[] WriteDspPresetData = new byte[] { 0x2a, 0x57, 0xb6 };
        public static byte[] WriteFirData = new byte[] { 0x2a, 0x77 };
        public static byte[] WriteFirPresetData = new byte[] { 0x2a, 0x57, 0xb8 };
        public static byte[] WriteHardwareData = new byte[] { 3, 0x20 };
        public static byte[] WriteHardwareExtraData = new byte[] { 10, 0x20 };
        public static byte[] WriteHardwareExtraDataFP = new byte[] { 13, 0x20 };

        /// <summary>
        /// Held as a single byte rather than an array, unlike the command fields above.
        /// </summary>
        public static byte escapeByte = 0xfc; // 252 = 0xfc

        /// <summary>
        /// Each Add1/Add2 pair for frequency, gain and mixer differs only in the first byte (0xb2
        /// or 0xb4). The last byte (0x3f, 0x42, 0x40) is shared within a pair, and the two middle
        /// bytes are zero.
        /// </summary>
        public static byte[] TestToneFreqAdd1 = new byte[] { 0xb2, 0x00, 0x00, 0x3f };
        public static byte[] TestToneFreqAdd2 = new byte[] { 0xb4, 0x00, 0x00, 0x3f };
        public static byte[] TestToneGainAdd1 = new byte[] { 0xb2, 0x00, 0x00, 0x42 };
        public static byte[] TestToneGainAdd2 = new byte[] { 0xb4, 0x00, 0x00, 0x42 };
        public static byte[] TestToneMixerAdd1 = new byte[] { 0xb2, 0x00, 0x00, 0x40 };
        public static byte[] TestToneMixerAdd2 = new byte[] { 0xb4, 0x00, 0x00, 0x40 };
        /// <summary>
        /// Three bytes each; On and Off differ only in the top bit of the first byte.
        /// </summary>
        public static byte[] TestToneOn = new byte[] { 0x80, 0x00, 0x00 };
        public static byte[] TestToneOff = new byte[] { 0x00, 0x00, 0x00 };
        /// <summary>
        /// Lookups must stay within the table's declared length, since reading past the last entry
        /// throws IndexOutOfRangeException.
        /// </summary>
        public static byte[] GainData = new byte[]
        {
            0xc9, 0xc5, 0xc1, 0xbd, 0xb9, 0xb5, 0xb1, 0xad, 0xa9, 0xa5, 0xa1, 0x9d, 0x99, 0x95, 0x91, 0x8d, 0x89, 0x85,
            0x81, 0x7d, 0x79, 0x75, 0x71, 0x6d, 0x69, 0x65, 0x61, 0x5d, 0x59, 0x55, 0x51, 0x4d, 0x49, 0x45, 0x41, 0x3d,
            0x39, 0x35, 0x31, 0x2d, 0x29, 0x25, 0x21, 0x1d, 0x19, 0x15, 0x11, 0x0d, 0x09, 0x05, 0x05, 0xc5, 0xc1, 0xbd,
            0xb9, 0xb5, 0xb1, 0xad, 0xa9, 0xa5, 0xa1, 0x9d, 0x99, 0x95, 0x91, 0x8d, 0x89, 0x85, 0x81, 0x7d, 0x79, 0x75,
            0x71, 0x6d, 0x69, 0x65, 0x61, 0x5d, 0x59, 0x55, 0x51, 0x4d, 0x49, 0x45, 0x41, 0x3d, 0x39, 0x35, 0x31, 0x2d,
            0x29, 0x25, 0x21, 0x1d, 0x19, 0x15, 0x11, 0x0d, 0x09, 0x05, 0x05, 0xc5, 0xc1, 0xbd, 0xb9, 0xb5, 0xb1, 0xad,
            0xa9, 0xa5, 0xa1, 0x9d, 0x99, 0x95, 0x91, 0x8d, 0x89, 0x85, 0x81, 0x7d, 0x79, 0x75, 0x71, 0x6d, 0x69, 0x65,
            0x61, 0x5d, 0x59, 0x55, 0x51, 0x4d, 0x49, 0x45, 0x41, 0x3d, 0x39, 0x35, 0x31, 0x2d, 0x29, 0x25, 0x21, 0x1d,
            0x19, 0x15, 0x11, 0x0d, 0x09, 0x05, 0x05, 0xc1, 0xbd, 0xb9, 0xb5, 0xb1, 0xad, 0xa9, 0xa5, 0xa1, 0x9d, 0x99,
            0x95, 0x91, 0x8d, 0x89, 0x85, 0x81, 0x7d, 0x79, 0x75, 0x71, 0x6d, 0x69, 0x65, 0x61, 0x5d, 0x59, 0x55, 0x51,
            0x4d, 0x49, 0x45, 0x41, 0x3d, 0x39, 0x35, 0x31, 0x2d, 0x29, 0x25, 0x21, 0x1d, 0x19, 0x15, 0x11, 0x0d, 0x09,
            0x05, 0x01, 0x00
        };
    }
}
