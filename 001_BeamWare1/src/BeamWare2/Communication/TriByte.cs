using System;

namespace BeamWare2.Communication
{
    /// <summary>
    /// Three bytes of a signed 24-bit two's-complement value, with b1 as the most significant byte.
    /// </summary>
    public class tribyte
    {
        public byte b1;
        public byte b2;
        public byte b3;

        /// <summary>
        /// Empty Constructor
        /// </summary>
        public tribyte()
        {
            b1 = 0;
            b2 = 0;
            b3 = 0;
        }

        /// <summary>
        /// Constructor with byte values
        /// </summary>
        /// <param name="byte1"></param>
        /// <param name="byte2"></param>
        /// <param name="byte3"></param>
        public tribyte(byte byte1, byte byte2, byte byte3)
        {
            b1 = byte1;
            b2 = byte2;
            b3 = byte3;
        }

        /// <summary>
        /// Constructor with byte array
        /// </summary>
        public tribyte(byte[] bytes)
        {
            b1 = bytes[0];
            b2 = bytes[1];
            b3 = bytes[2];
        }

        /// <summary>
        /// Constructor with integer value
        /// </summary>
        /// <param name="wert"></param>
        public tribyte(int wert)
        {
            // the highest byte is not used
            b1 = (byte)((wert & 0x00ff0000) >> 16);
            // Masking keeps only the low 24 bits, so -1 gives ff ff ff and values outside
            // -8388608..8388607 wrap.
            b2 = (byte)((wert & 0x0000ff00) >> 8);
            b3 = (byte)(wert & 0x000000ff);
        }

        
        /// <summary>
        /// Constructor with Hexadecimal String Value in the form 03EE48
        /// </summary>
        public tribyte(string hexa)
        {
            b1 = 0;
            b2 = 0;
            b3 = 0;

            // Any other length leaves 00 00 00 without an error. A null hexa throws on Length.
            if (hexa.Length == 6)
            {
                b1 = CALDATO.Commons.string2byte(hexa.Substring(0, 2));
                b2 = CALDATO.Commons.string2byte(hexa.Substring(2, 2));
                b3 = CALDATO.Commons.string2byte(hexa.Substring(4, 2));
            }
        }


        /// <summary>
        /// Returns an integer (signed!) value of a byte array
        /// </summary>
        /// <param name="bytes"></param>
        /// <returns></returns>
        public static int GetAsInteger(byte[] bytes)
        {
            // bytes needs at least three entries. Example: ff ff fe gives 16777214 - 16777216 =
            // -2.
            int ret = bytes[0] * 256 * 256 + bytes[1] * 256 + bytes[2];
            if ((bytes[0] & 0x80) == 0x80) ret -= 0x1000000;
            return ret;
        }


        /// <summary>
        /// Returns a tribyte Object as a string
        /// </summary>
        public override string ToString()
        {
            // Always six lower-case hex digits, for example 3, 238, 72 gives "03ee48".
            return String.Format("{0:x2}{1:x2}{2:x2}", b1, b2, b3);
        }


        /// <summary>
        /// Decimal Value / Integer Value (signed)
        /// </summary>
        public int dezimal
        {
            get
            {
                int ret = b1 * 256 * 256 + b2 * 256 + b3;
                if ((b1 & 0x80) == 0x80) ret -= 0x1000000;
                return ret;
            }
            set
            {
                b1 = 0;
                b2 = 0;
                b3 = 0;
                // Adding 2^24 maps a negative value to its two's-complement pattern, for example
                // -2 becomes 0xFFFFFE. Only -8388608..8388607 reads back unchanged through the
                // getter.
                if (value < 0) value = 0x1000000 + value;
                int v = value;
                b1 = (byte)(v / 0x10000);
                b2 = (byte)((v - b1 * 256 * 256) / 256);
                b3 = (byte)(v - (b1 * 256 * 256) - (b2 * 256));
            }
        }

    }
}
