global using CALDATO;
using System;
using System.Drawing;

namespace CALDATO
{
    /// <summary>
    /// A named property changed on sender (or the new value is passed as sender).
    /// </summary>
    public delegate void SBPropertyChangedEventHandler(string property, object sender);

    public delegate void SBSinglePropertyChangedEventHandler(object sender);

    /// <summary>
    /// Helpers shared by the BeamWare parts.
    /// </summary>
    public static class Commons
    {
        /// <summary>
        /// One generator for the whole program, so ids made in quick succession still differ.
        /// </summary>
        public static Random Random = new Random();

        public static StringFormat StringFormatCenterCenter = new StringFormat() { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };

        /// <summary>
        /// Two hex digits to a byte, e.g. "B2" gives 0xB2.
        /// </summary>
        public static byte string2byte(string hex2)
        {
            return Convert.ToByte(hex2, 16);
        }
    }
}
