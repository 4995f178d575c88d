/*
 * Converts one column's settings between four forms: the in-memory object, a fixed-size byte frame
 * for the hardware, a focal-point block, and an .ini section. LoadFromHardwareData and
 * Encode/EncodeV10 share one frame layout. It holds header bytes, 4-byte lobe words, a padded
 * label, a seconds timestamp, a checksum over the data part, and substitute bytes that stand in
 * for 0 (and 13), so the frame carries neither value. GetChecksum re-encodes the data so that the
 * current time does not affect the result, and both ValueEquals and writeToIni rely on it. The
 * cached Ticks2006 seconds value is shared by frame decoding, frame encoding and identifier
 * generation.
 */
using System;
using System.Collections.Generic;
using System.Text;
using BeamWare2.Objects;
using System.Windows.Forms;

namespace BeamWare2.Communication
{
    /// <summary>
    /// Holds data for a column
    /// </summary>
    public class RHColumnData
    {
        #region Properties

        /// <summary>
        /// Zero means no column has been loaded; IsInitialized tests only this field, and
        /// GetCurrentColumnIdentifier produces new non-zero values for it.
        /// </summary>
        public uint Identifier = 0;
        /// <summary>
        /// Packed into the top three bits of frame byte 6, so only values 0 to 7 survive encoding.
        /// </summary>
        public int PosInArray = 0;
        public int HardwareID = -1;
        /// <summary>
        /// Packed into the low five bits of frame byte 6, so its numeric value must stay within 0
        /// to 31.
        /// </summary>
        public BeamWare2.Objects.RHArrayType ArrayType = RHArrayType.Undefined;
        public uint ArrayID = 0;
        public BeamWare2.Objects.RHColumnType ColumnType = RHColumnType.Unknown;
        public float X, Y, Z;
        /// <summary>
        /// Angles in degrees; in the frame they travel as signed 16-bit counts of 0.0001 radian,
        /// which only fit angles up to about ±187.7 degrees.
        /// </summary>
        public float H, V, R;
        /// <summary>
        /// The initializer only matters for the byte-array constructor, which does not chain to the
        /// default constructor; the default constructor sets false.
        /// </summary>
        public bool IsCompatible = true;
        private string arrayLabel = "noname";
        /// <summary>
        /// Only loadFromIni sets this, from the stored value (-1 when missing); writeToIni writes a
        /// freshly computed GetChecksum instead of this field.
        /// </summary>
        public long Checksum;
        public string COMPort = "";
        /// <summary>
        /// Order matters: lobe i pairs with entry i of the high-pass block and with the i-th eight
        /// bytes of the focal-point block.
        /// </summary>
        public List<RHColumnDataLobe> lobes;
        /// <summary>
        /// Cache for Ticks2006; zero means not yet computed.
        /// </summary>
        static long ticks2006 = 0;
        public DateTime Timestamp;
        internal List<int> FIRTestValues;

        #endregion

        #region Public methods
        /// <summary>
        /// Clears all values for the attributes
        /// </summary>
        public RHColumnData()
        {
            // Checksum 0 and Timestamp MinValue set here remain in objects built by the copying
            // constructor and by Clone, since both start from this constructor.
            Identifier = 0;
            PosInArray = 0;
            HardwareID = -1;
            ArrayType = RHArrayType.Undefined;
            ArrayID = 0;
            ColumnType = RHColumnType.Unknown;
            X = 0;
            Y = 0;
            Z = 0;
            V = 0;
            H = 0;
            R = 0;
            IsCompatible = false;
            ArrayLabel = "noname";
            Checksum = 0;
            lobes = new List<RHColumnDataLobe>();
            Timestamp = DateTime.MinValue;
            FIRTestValues = new List<int>();
        }

        /// <summary>
        /// Initializes a column data with data from the given basis
        /// </summary>
        /// <param name="basis">The data to be copied</param>
        public RHColumnData(RHColumn basis) : this()
        {
            // Column fields are copied first; array fields, label and lobes are only taken when
            // the column belongs to an array, otherwise they keep the defaults set by this().
            Identifier = basis.Identifier;
            PosInArray = basis.PosInArray;
            HardwareID = basis.HardwareID;
            COMPort = basis.COMPort;
            ColumnType = basis.ColumnType;
            IsCompatible = basis.IsCompatible;

            if (basis.Array != null)
            {
                ArrayType = basis.Array.ArrayType;
                ArrayID = basis.Array.ID;
                X = basis.Array.X;
                Y = basis.Array.Y;
                Z = basis.Array.Z;
                H = basis.Array.H;
                V = basis.Array.V;
                R = basis.Array.R;
                this.ArrayLabel = basis.Array.Description;

                // Lobes are added through Clone in the array's order, so index i keeps matching
                // the array's lobe i.
                lobes.Clear();
                for (int i = 0; i < basis.Array.Lobes.Count; i++)
                {
                    this.lobes.Add(basis.Array.Lobes[i].Clone());
                }
            }
            // A new list is built from the basis values, so later additions to either list do not
            // affect the other.
            FIRTestValues = new List<int>(basis.OfflineFIRTestValues);
        }

        /// <summary>
        /// Initializes a new column with values from an encoded array
        /// </summary>
        /// <param name="fromHardware">an encoded array of 128 bytes</param>
        public RHColumnData(byte[] fromHardware)
        {
            // Fields keep their initializers here; if decoding fails the return value is discarded
            // and the object stays uninitialized with Identifier 0.
            lobes = new List<RHColumnDataLobe>();
            FIRTestValues = new List<int>();
            LoadFromHardwareData(fromHardware);
        }

        static public readonly int[] FIRTestRegisters = {0x00, 0x46, 0x8C, 0xD2, 0x118, 0x15E, 0x1A4, 0x1EA};
        

        /// <summary>
        /// Load one column from ascci array.
        /// There are 128 bytes in normal implementations. With high pass
        /// filter data there are 256 bytes
        /// </summary>
        /// <param name="fromHardware">
        /// The 128 or 256 bytes coded data to be loaded
        /// </param>
        /// <returns>True if loaded ok</returns>
        public bool LoadFromHardwareData(byte[] fromHardware)
        {
            // Anything shorter than one 128-byte frame is rejected before any byte is read or
            // changed.
            if (fromHardware == null || fromHardware.Length < 128)
            {
                return false;
            }
            // Byte 5 has protocol in its high nibble and version in its low nibble; EncodeV10
            // writes 0x10 (protocol 1, version 0) and Encode writes 0x12 (protocol 1, version 2).
            byte protocol = (byte)(fromHardware[5] >> 4);
            byte version = (byte)(fromHardware[5] & 0x0f);
            int dataLength = 118;

            // Version 0 frames have 119 data bytes and one substitute at byte 127 standing for
            // zero; restoration happens in place, so the caller's array is changed even if a later
            // check rejects the frame.
            if (protocol == 1 && version == 0)
            {
                byte dataChar = fromHardware[127];
                for (int i = 0; i < 127; i++)
                    if (fromHardware[i] == dataChar) fromHardware[i] = 0;
                dataLength = 119;
            }
            else if (protocol == 1 && (version == 1 || version == 2))
            {
                // Versions 1 and 2 have 118 data bytes; within bytes 0..125 the value in byte 126
                // stands for 0 and the value in byte 127 for 13. Example: if byte 126 is 0x05,
                // every earlier 0x05 becomes 0.
                byte zeroChar = fromHardware[126];
                byte dataChar = fromHardware[127];
                for (int i = 0; i < 126; i++)
                {
                    if (fromHardware[i] == zeroChar) fromHardware[i] = 0;
                    else if (fromHardware[i] == dataChar) fromHardware[i] = 13;
                }
                dataLength = 118;
            }
            else
            {
                // Any other protocol or version is refused without touching the fields.
                return false;
            }
            // The checksum covers only the data bytes and sits after the 4-byte timestamp, at 122
            // for 118 data bytes or at 123 for 119, so the timestamp is not part of it.
            byte[] chkSum = getChecksum(fromHardware, 0, dataLength);
            for (int i = 0; i < chkSum.Length; i++)
            {
                if (chkSum[i] != fromHardware[dataLength+4 + i]) return false;
            }

            // Byte 29 is the lobe count and each lobe takes 4 bytes from byte 30, so at most 22
            // lobes fit in 118 data bytes (30 + 22*4 = 118).
            int nLobes = fromHardware[29];
            if (30 + nLobes * 4 > dataLength)
            {
                return false;
            }

            // All checks are done before this point, so a rejected frame leaves every field
            // unchanged; multi-byte values are read in BitConverter's platform byte order.
            Identifier = BitConverter.ToUInt32(fromHardware, 0) ;
            ColumnType = (RHColumnType)fromHardware[4];
            PosInArray = fromHardware[6] >> 5;
            ArrayType = (RHArrayType)(fromHardware[6] & 0x1F);
            ArrayID = BitConverter.ToUInt32(fromHardware, 7);
            X = BitConverter.ToSingle(fromHardware, 11);
            Y = BitConverter.ToSingle(fromHardware, 15);
            Z = BitConverter.ToSingle(fromHardware, 19);
            short h = BitConverter.ToInt16(fromHardware, 23);
            short v = BitConverter.ToInt16(fromHardware, 25);
            short r = BitConverter.ToInt16(fromHardware, 27);
            // Counts are 0.0001 radian converted to degrees; for example h = 15708 gives 1.5708
            // rad, about 90.0 degrees.
            H = (float)(h * 0.0001 * 180 / Math.PI);
            V = (float)(v * 0.0001 * 180 / Math.PI);
            R = (float)(r * 0.0001 * 180 / Math.PI);
            
            // A fresh list replaces any earlier lobes, so reloading never appends.
            lobes = new List<RHColumnDataLobe>();
            for (int i = 0; i < nLobes; i++)
            {
                uint data = BitConverter.ToUInt32(fromHardware, 30 + i * 4);
                lobes.Add(new RHColumnDataLobe(data, protocol, version));
            }

            // The label fills the rest of the data area and ends at the first zero byte or at the
            // data length, each byte becoming one char.
            int labelStart = 30 + nLobes * 4;
            string al = "";
            for (int i = labelStart; i < dataLength; i++)
            {
                if (fromHardware[i] == 0) break;
                al += (char)fromHardware[i];
            }
            ArrayLabel = al;

            // The stored value is seconds after Ticks2006; adding Ticks2006 gives seconds from
            // DateTime's origin, and multiplying by 10,000,000 turns them into ticks.
            Timestamp = new DateTime((BitConverter.ToUInt32(fromHardware, dataLength) + Ticks2006) * 10000000);

            // Check if the encoded data includes HPF data
            if (fromHardware.Length == 256)
            {
                // Count values
                int nHPF = 0;
                // The optional second half holds one high-pass byte per lobe, terminated by 0xff;
                // counting stops at the first 0xff.
                for (int i = 128; i < 256; i++)
                {
                    if (fromHardware[i] != 0xff) nHPF += 1;
                    else break;
                }

                // If HPF data also exists, save this data also.
                if (nHPF == lobes.Count && nHPF > 0)
                {
                    // Indices are applied only when the count equals the lobe count exactly;
                    // otherwise the block is ignored and lobes keep the values RHColumnDataLobe
                    // gave them.
                    for (int i = 0; i < nHPF; i++)
                    {
                        lobes[i].HighPassFrequencyIndex = fromHardware[128 + i];
                        // 254 is the frame's code for -1, because 0xff is reserved as the
                        // terminator (see Encode).
                        if (lobes[i].HighPassFrequencyIndex == 254) lobes[i].HighPassFrequencyIndex = -1;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Returns this column's Identifier in "XX:XX:XX:XX" format as hex string
        /// </summary>
        /// <returns>Identifiers beginning with zero number will contain all 8 digits</returns>
        public string IdentifierStr
        {
            get
            {
                // Pads to eight hex digits and inserts colons from the right so earlier offsets
                // stay valid; 0x0A1B2C3D becomes 0A:1B:2C:3D.
                string r = String.Format("{0:X8}", Identifier);
                r = r.Insert(6, ":");
                r = r.Insert(4, ":");
                r = r.Insert(2, ":");
                return r;
            }
        }

        /// <summary>
        /// 10 byte version of data encoder.
        /// </summary>
        /// <returns></returns>
        public byte[] EncodeV10()
        {
            // Builds the version-0 frame: same header and lobe layout as Encode, but 119 data
            // bytes, checksum at 123..126 and a single zero substitute at byte 127; byte 13 is
            // left as it is.
            List<byte> tempList = new List<byte>();
            tempList.AddRange(BitConverter.GetBytes(Identifier));
            tempList.Add((byte)ColumnType);
            byte version = 1;
            byte protocol = 0;
            tempList.Add((byte)( (version << 4) + protocol));
            tempList.Add((byte)((PosInArray << 5) + (int)ArrayType));
            tempList.AddRange(BitConverter.GetBytes(ArrayID));
            tempList.AddRange(BitConverter.GetBytes(X));
            tempList.AddRange(BitConverter.GetBytes(Y));
            tempList.AddRange(BitConverter.GetBytes(Z));
            short h = (short)Math.Round(H * Math.PI / 180 * 10000);
            short v = (short)Math.Round(V * Math.PI / 180 * 10000);
            short r = (short)Math.Round(R * Math.PI / 180 * 10000);
            tempList.AddRange(BitConverter.GetBytes(h));
            tempList.AddRange(BitConverter.GetBytes(v));
            tempList.AddRange(BitConverter.GetBytes(r));

            // Header plus lobes take 30 + 4·n bytes and must stay within the 119 data bytes, so n
            // is at most 22.
            tempList.Add((byte)lobes.Count);
            for (int i = 0; i < lobes.Count; i++)
            {
                tempList.AddRange(BitConverter.GetBytes(lobes[i].GetCodedData()));
            }
            // The label is truncated or zero-padded to end exactly at byte 119; each char is cast
            // to one byte, so only its low byte is kept.
            char[] l = ArrayLabel.ToCharArray();
            int add = tempList.Count;
            for (int i = 0; i < 119 - add; i++)
            {
                if (l.Length > i)
                {
                    tempList.Add((byte)l[i]);
                }
                else
                {
                    tempList.Add(0);
                }
            }
            // Current time in seconds after Ticks2006, reduced modulo 2^31 so it fits the 4-byte
            // slot.
            uint ticks = (uint)(((DateTime.Now.Ticks / 10000000) - Ticks2006) % 0x80000000L);
            tempList.AddRange(BitConverter.GetBytes(ticks));
            byte[] toSend = new byte[128];

            for (int i = 0; i < toSend.Length; i++)
            {
                toSend[i] = 0;
            }
            tempList.CopyTo(toSend);
            // The checksum is taken over the data before substitution, matching
            // LoadFromHardwareData, which restores zeros before checking.
            byte[] cSum = getChecksum(toSend, 0, 119);
            for (int i = 0; i < cSum.Length; i++)
            {
                toSend[123 + i] = cSum[i];
            }

            // Replace zero bytes -- no string terminations please :)
            List<byte> available = new List<byte>();
            // Candidates are 0x01..0x81 (129 values); removing every value seen in bytes 0..126
            // leaves at least two, so available[0] exists and occurs nowhere else in the frame.
            byte p = 0x01;
            for (; p < 0x82; p++) available.Add(p);
            for (int i = 0; i < 127; i++) available.Remove(toSend[i]);

            for (int i = 0; i < 127; i++)
                if (toSend[i] == 0)
                    toSend[i] = available[0];
            // Byte 127 tells the decoder which value stands for zero.
            toSend[127] = available[0];
            return toSend;
        }

        /// <summary>
        /// Encodes this column's information to an array of 128-bytes. This array can be sent to the hardware.
        /// </summary>
        /// <param name="includeHPF">Includes high pass filter frequency data in output if true</param>
        /// <returns></returns>
        public byte[] Encode(bool includeHPF)
        {
            // Builds the current layout: header bytes 0..29, lobe words, label up to byte 118,
            // timestamp 118..121, checksum 122..125, and the substitutes for 0 and 13 at bytes 126
            // and 127.
            List<byte> tempList = new List<byte>();
            tempList.AddRange(BitConverter.GetBytes(Identifier));
            tempList.Add((byte)ColumnType); 
            byte version = 1;
            byte protocol = 2;
            tempList.Add((byte)((version << 4) + protocol));
            tempList.Add((byte)((PosInArray << 5) + (int)ArrayType));
            tempList.AddRange(BitConverter.GetBytes(ArrayID));
            tempList.AddRange(BitConverter.GetBytes(X));
            tempList.AddRange(BitConverter.GetBytes(Y));
            tempList.AddRange(BitConverter.GetBytes(Z));
            short h = (short)Math.Round(H * Math.PI / 180 * 10000);
            short v = (short)Math.Round(V * Math.PI / 180 * 10000);
            short r = (short)Math.Round(R * Math.PI / 180 * 10000);
            tempList.AddRange(BitConverter.GetBytes(h));
            tempList.AddRange(BitConverter.GetBytes(v));
            tempList.AddRange(BitConverter.GetBytes(r));
            
            // The count is truncated to one byte; at most 22 lobes fit before the label area,
            // since 30 + 4·n must not exceed 118.
            byte nLobes = (byte)lobes.Count;
            tempList.Add(nLobes);
            for (int i = 0; i < nLobes; i++)
            {
                tempList.AddRange(BitConverter.GetBytes(lobes[i].GetCodedData()));
            }
            // Label bytes fill up to index 117, truncated or padded with zeros.
            char[] l = ArrayLabel.ToCharArray();
            int add = tempList.Count;
            for (int i = 0; i < 118 - add; i++)
            {
                if (l.Length > i)
                {
                    tempList.Add((byte)l[i]);
                }
                else
                {
                    tempList.Add(0);
                }
            }
            uint ticks = (uint)(((DateTime.Now.Ticks / 10000000) - Ticks2006) % 0x80000000L);
            tempList.AddRange(BitConverter.GetBytes(ticks));
            byte[] toSend = new byte[128];

            for (int i = 0; i < toSend.Length; i++)
            {
                toSend[i] = 0;
            }
            tempList.CopyTo(toSend);
            // Only bytes 0..117 are covered, before substitution, the same range
            // LoadFromHardwareData checks.
            byte[] cSum = getChecksum(toSend, 0, 118);
            for (int i = 0; i < cSum.Length; i++)
            {
                toSend[122 + i] = cSum[i];
            }

            // Replace zero bytes -- no string terminations please :)
            List<byte> available = new List<byte>();
            // Of the 129 candidates 0x01..0x81, 13 is dropped and each value in bytes 0..125 is
            // removed, leaving at least two (128 − 126): available[0] replaces 0 and available[1]
            // replaces 13, and neither occurs elsewhere.
            byte p = 0x01;
            for (; p < 0x82; p++) available.Add(p);
            available.Remove(13);
            for (int i = 0; i < 126; i++) available.Remove(toSend[i]);
            
            for (int i = 0; i < 126; i++)
            {
                if (toSend[i] == 0)
                    toSend[i] = available[0];
                // This runs after the zero replacement; available[0] is never 13, so a byte just
                // replaced is not replaced again.
                if (toSend[i] == 13)
                    toSend[i] = available[1];
            }

            // These two bytes let the decoder map the substitutes back to 0 and 13.
            toSend[126] = (byte)available[0];
            toSend[127] = (byte)available[1];

            // Create high pass filter data array
            if (includeHPF)
            {
                // The high-pass block starts as all 0xff, so the first unused slot acts as the
                // terminator the decoder counts up to.
                byte[] hpfArray = new byte[128];
                for (int i = 0; i < 128; i++) hpfArray[i] = 0xff;

                for (int i = 0; i < lobes.Count; i++)
                {
                    hpfArray[i] = (byte)lobes[i].HighPassFrequencyIndex;
                    // An index of -1 casts to 0xff, which would end the block early, so it is sent
                    // as 0xfe; decoding maps 254 back to -1.
                    if (hpfArray[i] == 0xff) hpfArray[i] = 0xfe;
                }

                // The result is 256 bytes: the 128-byte frame followed by the high-pass block, the
                // length LoadFromHardwareData checks for.
                byte[] data = new byte[toSend.Length + hpfArray.Length];
                toSend.CopyTo(data, 0);
                hpfArray.CopyTo(data, toSend.Length);

                return data;
            }

            return toSend;
        }

        /// <summary>
        /// Encode focal point data from this column to an array of 256-bytes
        /// </summary>
        /// <returns></returns>
        public byte[] EncodeFP()
        {
            // Each lobe contributes FocalPointX then FocalPointY; DecodeFP reads them back as
            // 4-byte floats at 8 bytes per lobe.
            List<byte> tempList = new List<byte>();
            foreach (RHColumnDataLobe lobe in lobes)
            {
                tempList.AddRange(BitConverter.GetBytes(lobe.FocalPointX));
                tempList.AddRange(BitConverter.GetBytes(lobe.FocalPointY));
            }
            // Unused space stays 0xff, which DecodeFP treats as the end; 256 bytes hold at most 32
            // lobes at 8 bytes each.
            byte[] rv = new byte[256];
            for (int i = 0; i < rv.Length; i++)
            {
                rv[i] = 0xff;
            }
            tempList.CopyTo(rv);
            return rv;
        }
        /// <summary>
        /// Restores focal points lobe by lobe from an EncodeFP block, stopping at the first slot
        /// containing any 0xff byte or at the array's end; later lobes keep their previous focal
        /// points and the lobe list is never resized.
        /// </summary>
        public void DecodeFP(byte [] fpBytes)
        {
            if (lobes != null)
            {
                for (int i = 0; i < lobes.Count && 7 + 8 * i < fpBytes.Length; i++)
                {
                    // A slot is accepted only when none of its eight bytes is 0xff, matching
                    // EncodeFP's padding.
                    if (fpBytes[8 * i] != 0xff && fpBytes[1 + 8 * i] != 0xff && fpBytes[2 + 8 * i] != 0xff && fpBytes[3 + 8 * i] != 0xff &&
                        fpBytes[4 + 8 * i] != 0xff && fpBytes[5 + 8 * i] != 0xff && fpBytes[6 + 8 * i] != 0xff && fpBytes[7 + 8 * i] != 0xff)
                    {
                        byte[] X = { fpBytes[8 * i], fpBytes[1 + 8 * i], fpBytes[2 + 8 * i], fpBytes[3 + 8 * i] };
                        byte[] Y = { fpBytes[4 + 8 * i], fpBytes[5 + 8 * i], fpBytes[6 + 8 * i], fpBytes[7 + 8 * i] };

                        lobes[i].FocalPointX = BitConverter.ToSingle(X, 0);
                        lobes[i].FocalPointY = BitConverter.ToSingle(Y, 0);
                    }
                    else
                    {
                        break;
                    }
                }
            }
            else
            {
                // With no lobe list there is nothing to update; an empty list is created and the
                // bytes are ignored.
                lobes = new List<RHColumnDataLobe>();
            }
            
        }

        /// <summary>
        /// Calculates a CRC32-hash value from the encoded byte array.
        /// </summary>
        /// <param name="encodedData">byte array containing the data</param>
        /// <param name="start">start-index for checksum calculation</param>
        /// <param name="length">the length of the data to be calculated</param>
        /// <returns>a byte array containing exactly 4 bytes</returns>
        public static byte[] getChecksum(byte[] encodedData, int start, int length)
        {
            // Copies length bytes from start into a separate buffer and hashes only that; start +
            // length must not exceed the array's length.
            byte[] chksumArray = new byte[length];
            for (int i = 0; i < length; i++)
            {
                chksumArray[i] = encodedData[i + start];
            }
            BwBase.CRC32 obj;
            // Construction of the hasher is retried until it does not throw.
            while (true)
            {
                try
                {
                    obj = new BwBase.CRC32();
                    break;
                }
                catch { }
            }
            byte[] rv = obj.ComputeHash(chksumArray);
            obj.Clear();
            return rv;
        }

        /// <summary>
        /// Gets or sets the ArrayLabel attribute. Sets 'noname' as default value.
        /// </summary>
        public string ArrayLabel
        {
            get { return arrayLabel; }
            set { arrayLabel = value; }
            
        }

        /// <summary>
        /// Loads the column data from given .ini-file and 'row'.
        /// </summary>
        /// <param name="theIni">The .ini-file to be used</param>
        /// <param name="section">The column identifier as string.
        /// Used as section name in .ini-file
        /// </param>
        public void loadFromIni(AMS.Profile.Ini theIni, string section)
        {
            // The section name must be a five-character prefix followed by a number, as writeToIni
            // produces with HWID_; anything else there throws.
            HardwareID = int.Parse(section.Substring(5));
            // Only Identifier and ArrayID fall back to 0 on bad text; the other values are parsed
            // without a catch, so a malformed entry throws and leaves the fields partly loaded.
            try { Identifier = UInt32.Parse(theIni.GetValue(section, "Identifier", "0")); }
            catch { Identifier = 0; }
            try { ArrayID = UInt32.Parse(theIni.GetValue(section, "ArrayID", "0")); }
            catch { ArrayID = 0; }
            PosInArray = int.Parse(theIni.GetValue(section, "PosInArray", "0"));
            // Floats are parsed with the current culture, the same one ToString uses in
            // writeToIni, so files round-trip under matching culture settings.
            X = float.Parse(theIni.GetValue(section, "X", "0"));
            Y = float.Parse(theIni.GetValue(section, "Y", "0"));
            Z = float.Parse(theIni.GetValue(section, "Z", "0"));
            H = float.Parse(theIni.GetValue(section, "H", "0"));
            V = float.Parse(theIni.GetValue(section, "V", "0"));
            R = float.Parse(theIni.GetValue(section, "R", "0"));
            ArrayType = (RHArrayType)int.Parse(theIni.GetValue(section, "ArrayType", "0"));
            IsCompatible = (int.Parse(theIni.GetValue(section, "Compatible", "1")) == 1);
            ColumnType = (RHColumnType)int.Parse(theIni.GetValue(section, "ColumnType", "0"));
            ArrayLabel = theIni.GetValue(section, "ArrayLabel", "noname");
            // -1 marks a file without a stored checksum.
            Checksum = Int64.Parse(theIni.GetValue(section, "Checksum", "-1"));
            // A missing LobeCount means one lobe; lobe i reads keys under the prefix Beam[i].
            int nL = int.Parse(theIni.GetValue(section, "LobeCount", "1"));
            lobes = new List<RHColumnDataLobe>();
            for (int i = 0; i < nL; i++)
            {
                RHColumnDataLobe tempLobe = new RHColumnDataLobe();
                tempLobe.loadFromIni(theIni, section, "Beam[" + i + "]");
                lobes.Add(tempLobe);
            }
        }

        /// <summary>
        /// This method is used to determine if a column data is initialized
        /// with some values or is just empty.
        /// </summary>
        /// <returns>True if the column has been initialized</returns>
        public bool IsInitialized
        {
            get
            {
                if (this.Identifier == 0) return false;
                return true;
            }
        }

        /// <summary>
        /// Returns the current checksum of this column's encoded data.
        /// Only the column data will be considered; none of the
        /// other parameters are included in the calculation
        /// </summary>
        /// <returns>The Checksum</returns>
        private long GetChecksum()
        {
            // Encode stamps the current time, which changes which substitute values are free;
            // undoing and redoing the substitution below makes the result independent of when this
            // is called.
            byte[] encoded = this.Encode(false);
            // The substitution is redone without the timestamp bytes 118..121 as candidates.
            for (int i = 0; i < 126; i++)
            {
                // Bytes equal to the substitute in 126 become 0 again and bytes equal to the one
                // in 127 become 13, the inverse of Encode's replacement.
                if (encoded[i] == encoded[126]) encoded[i] = 0;
                else if (encoded[i] == encoded[127]) encoded[i] = 13;
            }
            List<byte> available = new List<byte>();
            for (byte p = 0x01; p < 0x82; p++) available.Add(p);
            available.Remove(13);
            // Bytes 118..121 are skipped when removing candidates, so the chosen substitutes
            // depend only on data and checksum bytes.
            for (int i = 0; i < 126; i++) if (i < 118 || i >= 122) available.Remove(encoded[i]);
            for (int i = 0; i < 118; i++)
            {
                if (encoded[i] == 0) encoded[i] = available[0];
                else if (encoded[i] == 13) encoded[i] = available[1];
            }
            // encoded.Length - 10 is 118, so the hash covers only the substituted data bytes.
            byte[] c = getChecksum(encoded, 0, encoded.Length-10);

            // The four hash bytes are combined big-endian into a non-negative value; bytes 12 34
            // 56 78 (hex) give 0x12345678 = 305419896.
            Int64 ch1 = c[0];
            Int64 ch2 = c[1];
            Int64 ch3 = c[2];
            Int64 ch4 = c[3];
            return ((ch1 * 256 + ch2) * 256 + ch3) * 256 + ch4;
        }

        /// <summary>
        /// Copies the value of each attribute from this to the returned column
        /// </summary>
        /// <returns>The cloned RHData</returns>
        public RHColumnData Clone()
        {
            // Starts from the default constructor, so the copy has Checksum 0 and Timestamp
            // MinValue; the other fields are copied, lobes through their own Clone and FIR values
            // into a new list.
            RHColumnData rv = new RHColumnData();
            rv.Identifier = Identifier;
            rv.HardwareID = HardwareID;
            rv.COMPort = COMPort;
            rv.ArrayType = ArrayType;
            rv.PosInArray = PosInArray;
            rv.ArrayID = ArrayID;
            rv.X = X;
            rv.Y = Y;
            rv.Z = Z;
            rv.H = H;
            rv.V = V;
            rv.R = R;
            rv.ColumnType = ColumnType;
            rv.IsCompatible = IsCompatible;
            rv.ArrayLabel = ArrayLabel;

            rv.lobes = new List<RHColumnDataLobe>();
            for (int i = 0; i < this.lobes.Count; i++)
            {
                rv.lobes.Add(this.lobes[i].Clone());
            }
            rv.FIRTestValues = new List<int>(FIRTestValues);

            return rv;
        }

        /// <summary>
        /// Writes the column data to given .ini-file
        /// </summary>
        /// <param name="theIni">The .ini-file to be used</param>
        public void writeToIni(AMS.Profile.Ini theIni)
        {
            // The section is removed first so Beam keys from an earlier, larger lobe count do not
            // remain.
            string section = "HWID_" + HardwareID;
            theIni.RemoveSection(section);
            theIni.SetValue(section, "Identifier", Identifier.ToString());
            theIni.SetValue(section, "PosInArray", PosInArray.ToString());
            theIni.SetValue(section, "X", X.ToString());
            theIni.SetValue(section, "Y", Y.ToString());
            theIni.SetValue(section, "Z", Z.ToString());
            theIni.SetValue(section, "H", H.ToString());
            theIni.SetValue(section, "V", V.ToString());
            theIni.SetValue(section, "R", R.ToString());
            theIni.SetValue(section, "ArrayType", ((int)ArrayType).ToString());
            theIni.SetValue(section, "ArrayID", ArrayID.ToString());
            theIni.SetValue(section, "Compatible", IsCompatible ? "1" : "0");
            theIni.SetValue(section, "ColumnType", ((int)ColumnType).ToString());
            theIni.SetValue(section, "ArrayLabel", ArrayLabel);
            // The stored checksum is freshly computed, not the Checksum field loaded from the
            // file.
            theIni.SetValue(section, "Checksum", GetChecksum().ToString());
            theIni.SetValue(section, "LobeCount", lobes.Count);
            for (int i = 0; i < this.lobes.Count; i++)
                this.lobes[i].writeToIni(theIni, section, "Beam[" + i + "]");
        }

        /// <summary>
        /// Determines whether the given Column has same values in all attributes.
        /// </summary>
        /// <param name="data">Column to be compared</param>
        /// <returns>true if the values match, false if does not</returns>
        public bool ValueEquals(RHColumnData data)
        {
            // Fields outside Encode's output, such as HardwareID, COMPort, IsCompatible and
            // Timestamp, and the high-pass indices (Encode(false)), do not affect the result.
            return
                GetChecksum() == data.GetChecksum() &&
                FIRTestValuesEquals(this, data);
        }

        /// <summary>
        /// Compares the FIR test values of two column data.
        /// </summary>
        /// <param name="data1">First data to be compared</param>
        /// <param name="data2">Second data to be compared</param>
        /// <returns>True if all values are equal, otherwise false</returns>
        public static bool FIRTestValuesEquals(RHColumnData data1, RHColumnData data2)
        {
            // Lists must match in length and order; two empty lists compare equal.
            if (data1.FIRTestValues.Count != data2.FIRTestValues.Count)
            {
                return false;
            }
            for (int i = 0; i < data1.FIRTestValues.Count; i++)
            {
                if (data1.FIRTestValues[i] != data2.FIRTestValues[i])
                {
                    return false;
                }
            }

            return true;
        }

        /// <summary>
        /// Gets the ArrayType attribute as string
        /// </summary>
        public string ArrayTypeStr
        {
            get
            {
                // Values without a case here, including Undefined, show as undef.
                switch (ArrayType)
                {
                    case RHArrayType.IC8:
                        return "IC8";
                    case RHArrayType.IC16:
                        return "IC16";
                    case RHArrayType.IC24:
                        return "IC24";
                    case RHArrayType.IC32:
                        return "IC32";
                    case RHArrayType.IC168:
                        return "IC16/8";
                    case RHArrayType.IC3216:
                        return "IC32/16";
                    case RHArrayType.ICLive8:
                        return "ICLive";
                    case RHArrayType.ICLive16:
                        return "ICLive Dual";
                    default:
                        return "undef.";
                }
            }
        }

        /// <summary>
        /// Gets the Ticks2006 attribute.
        /// This attribute is for calculation the Timestamp attribute.
        /// </summary>
        public static long Ticks2006
        {
            get
            {
                // Computed on first use and cached in the static field: whole seconds from
                // DateTime's origin to a fixed reference date, the unit used by frame timestamps
                // and identifiers.
                if (ticks2006 == 0)
                {
                    DateTime t2006 = new DateTime(2006, 8, 1);
                    ticks2006 = t2006.Ticks / 10000000;
                }
                return ticks2006;
            }
        }

        /// <summary>
        /// Gets the current Identifier attribute based on the 
        /// DateTime.Now.Ticks value and Ticks2006 value.
        /// In internal mode the highest bit of the identifier is set.
        /// </summary>
        /// <returns></returns>
        public static uint GetCurrentColumnIdentifier()
        {
            // Only the exact Mode value internal in Program.Settings selects internal mode.
            bool runningInInternalMode = (Program.Settings.getValue("Mode", " ") == "internal");
            // Seconds after Ticks2006 reduced modulo 2^31, which leaves the top bit free; for
            // example 1000 seconds gives 0x000003E8, or 0x800003E8 in internal mode.
            UInt32 rv = (UInt32)(((DateTime.Now.Ticks / 10000000) - Ticks2006) % 0x80000000L);
            if (runningInInternalMode)
            {
                rv += 0x80000000;
            }
            return rv;
        }
        #endregion


    }
}
