// Stand-in for the outside S3 library (S3.Math.Complex): a complex number with level and phase,
// as BwBase.Acoustics reads the response of an IIRFilter.
namespace S3.Math
{
    public struct Complex
    {
        public double Re;
        public double Im;

        public Complex(double re, double im)
        {
            Re = re;
            Im = im;
        }

        /// <summary>Level of the magnitude in dB (20 log10 |z|).</summary>
        public double LevelDB
        {
            get { return 20.0 * System.Math.Log10(System.Math.Sqrt(Re * Re + Im * Im)); }
        }

        /// <summary>Angle in radians, [-PI, PI].</summary>
        public double Phase
        {
            get { return System.Math.Atan2(Im, Re); }
        }

        public static Complex operator *(Complex a, Complex b)
        {
            return new Complex(a.Re * b.Re - a.Im * b.Im, a.Re * b.Im + a.Im * b.Re);
        }

        public static Complex operator /(Complex a, Complex b)
        {
            double d = b.Re * b.Re + b.Im * b.Im;
            return new Complex((a.Re * b.Re + a.Im * b.Im) / d, (a.Im * b.Re - a.Re * b.Im) / d);
        }
    }
}
