// Stand-in for the outside S3 library (S3.SignalProc): an analog IIR filter design giving its
// frequency response. Only the analog Butterworth high-pass is served, as BwBase uses no other.
using System;
using S3.Math;

namespace S3.SignalProc
{
    public enum FilterDesign { Butterworth }
    public enum FilterForm { ZPK }
    public enum FilterPass { Highpass }

    public class IIRFilter
    {
        private readonly int order;
        private readonly double gain;
        private readonly double cutoff;

        /// <param name="gain">overall gain of the response (linear)</param>
        /// <param name="sampleRate">0 for the analog response, the only form served here</param>
        public IIRFilter(FilterDesign design, FilterForm form, int order, double gain, double sampleRate, FilterPass pass, double cutoffHz)
        {
            if (sampleRate != 0)
                throw new NotSupportedException("only the analog response is available");
            this.order = order;
            this.gain = gain;
            this.cutoff = cutoffHz;
        }

        /// <summary>
        /// Evaluates H(jw) at each frequency (Hz). The poles are wc*exp(j*PI*(2k+n-1)/(2n)), k = 1..n;
        /// the high-pass puts n zeros at 0: H(jw) = gain * prod jw / (jw - p_k).
        /// </summary>
        public void GetFrequencyResponse(double[] frequencies, ref Complex[] response)
        {
            response = new Complex[frequencies.Length];
            double wc = 2 * System.Math.PI * cutoff;
            for (int i = 0; i < frequencies.Length; i++)
            {
                Complex s = new Complex(0, 2 * System.Math.PI * frequencies[i]);
                Complex h = new Complex(gain, 0);
                for (int k = 1; k <= order; k++)
                {
                    double a = System.Math.PI * (2 * k + order - 1) / (2 * order);
                    Complex pole = new Complex(wc * System.Math.Cos(a), wc * System.Math.Sin(a));
                    h = h * (s / new Complex(s.Re - pole.Re, s.Im - pole.Im));
                }
                response[i] = h;
            }
        }
    }
}
