using System;

namespace BwBase.Acoustics
{
    /// <summary>
    /// A complex number of doubles that sums in place (cArray2D adds the pressures of all boxes into one value).
    /// </summary>
    internal class csComplexd
    {
        private double re;
        private double im;

        internal csComplexd() { }

        internal csComplexd(double re, double im)
        {
            this.re = re;
            this.im = im;
        }

        /// <summary>Adds o to this value.</summary>
        internal void Add(csComplexd o)
        {
            re += o.re;
            im += o.im;
        }

        /// <summary>The magnitude |z|.</summary>
        internal double Norm()
        {
            return Math.Sqrt(re * re + im * im);
        }

        /// <summary>The angle in radians, [-PI, PI].</summary>
        internal double Phase()
        {
            return Math.Atan2(im, re);
        }
    }
}
