/*
 * Holds a 24-bit value as three bytes, most significant first, and converts it to and from ints
 * and six-digit hex strings. The signed view treats the top bit of b1 as the sign, giving a range
 * of -8388608 to 8388607.
 */
namespace IconyxCommunication
{
    public class tribyte
    {
        public byte b1;
        public byte b2;
        public byte b3;

        public tribyte()
        {
            b1 = 0;
            b2 = 0;
            b3 = 0;
        }

        public tribyte(byte byte1, byte byte2, byte byte3)
        {
            b1 = byte1;
            b2 = byte2;
            b3 = byte3;
        }

        /// <summary>
        /// Needs at least three bytes: a shorter array throws IndexOutOfRangeException, and bytes
        /// after index 2 are ignored.
        /// </summary>
        public tribyte(byte[] bytes)
        {
            b1 = bytes[0];
            b2 = bytes[1];
            b3 = bytes[2];
        }

        /// <summary>
        /// Keeps only the low 24 bits. For example, -1 gives ff ff ff and 0x1234567 gives 23 45 67.
        /// </summary>
        public tribyte(int wert)
        {
            b1 = (byte)((wert & 0xFF0000) >> 16);
            b2 = (byte)((wert & 0xFF00) >> 8);
            b3 = (byte)(wert & 0xFF);
        }

        public tribyte(string hexa)
        {
            b1 = 0;
            b2 = 0;
            b3 = 0;
            // Any length other than six leaves all three bytes zero. A non-hex digit makes
            // byte.Parse throw FormatException.
            if (hexa.Length == 6)
            {
                b1 = string2byte(hexa.Substring(0, 2));
                b2 = string2byte(hexa.Substring(2, 2));
                b3 = string2byte(hexa.Substring(4, 2));
            }
        }

        public static int GetAsInteger(byte[] bytes)
        {
            int wert = ((bytes[0] * 256 * 256) + (bytes[1] * 256) + bytes[2]);
            // For example, {0xff, 0xff, 0xfe} gives 16777214 - 16777216 = -2.
            if ((bytes[0] & 128) == 128)
                wert -= 16777216;
            return wert;
        }

        public int dezimal
        {
            get
            {
                int wert = ((b1 * 256 * 256) + (b2 * 256) + b3);
                if ((b1 & 128) == 128)
                    wert -= 16777216;
                return wert;
            }
            set
            {
                b1 = 0;
                b2 = 0;
                b3 = 0;
                // A negative value wraps into 24 bits, so -2 becomes 16777214 and is stored as ff
                // ff fe. Only values from -8388608 to 8388607 read back unchanged through the
                // getter.
                if (value < 0)
                    value = 16777216 + value;

                int wert = value;
                b1 = (byte)(wert / 256 / 256);
                b2 = (byte)((wert - b1 * 256 * 256) / 256);
                b3 = (byte)(wert - b1 * 256 * 256 - b2 * 256);
            }
        }

        public override string ToString()
        {
            // Always six lowercase hex digits, which is the form the string constructor accepts.
            return string.Format("{0:x2}{1:x2}{2:x2}", b1, b2, b3);
        }

        private static byte string2byte(string bytestr)
        {
            return byte.Parse(bytestr, System.Globalization.NumberStyles.HexNumber);
        }
    }//end tribyte
}
