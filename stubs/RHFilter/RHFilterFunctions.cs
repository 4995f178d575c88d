// Managed stand-in for the native RHFilter.dll: the three functions BwBase calls, with the same
// signatures. GetFRValues interpolates a band response (31 third-octave gains plus a delay) onto
// the bins of an nSamples-point DFT at 48 kHz; FR2IR turns those bins into a real impulse response.
using System;

namespace RHFilter
{
    public static unsafe class RHFilterFunctions
    {
        public const double SampleRate = 48000.0;

        // Number of taps last announced through GetFRSamplesNumber; GetFRValues spaces its bins by it.
        private static int irLength = 501;

        /// <summary>Number of frequency-response bins for an impulse response of nSamples taps.</summary>
        public static Int32 GetFRSamplesNumber(Int32 nSamples)
        {
            irLength = nSamples;
            return nSamples / 2 + 1;
        }

        /// <summary>
        /// Fills the bins 0..N-1 (N = GetFRSamplesNumber) with frequency, linear magnitude and phase (rad).
        /// The magnitude is interpolated linearly over log frequency between the nValues band points
        /// (fFr in Hz ascending, fMag linear) and held beyond the first and last band; the phase is
        /// that of the delay fDelay (ms).
        /// </summary>
        public static Int32 GetFRValues(Int32 nValues, float fDelay, float* fFr, float* fMag,
                                        float* fFreqValues, float* fMagValues, float* fPhase)
        {
            int n = irLength / 2 + 1;
            double delay = fDelay / 1000.0;
            for (int k = 0; k < n; k++)
            {
                double f = k * SampleRate / irLength;
                fFreqValues[k] = (float)f;
                fMagValues[k] = (float)Interpolate(nValues, fFr, fMag, f);
                fPhase[k] = (float)(-2 * Math.PI * f * delay);
            }
            return n;
        }

        private static double Interpolate(int nValues, float* fFr, float* fMag, double f)
        {
            if (f <= fFr[0]) return fMag[0];
            for (int i = 1; i < nValues; i++)
            {
                if (f <= fFr[i])
                {
                    double t = Math.Log(f / fFr[i - 1]) / Math.Log(fFr[i] / (double)fFr[i - 1]);
                    return fMag[i - 1] + t * (fMag[i] - fMag[i - 1]);
                }
            }
            return fMag[nValues - 1];
        }

        /// <summary>
        /// Real inverse DFT of the nSamples/2+1 bins (magnitude, phase in rad) into nSamples taps.
        /// </summary>
        public static Int32 FR2IR(Int32 nSamples, float* fMag, float* fPhas, float* fIR)
        {
            int n = nSamples / 2 + 1;
            for (int t = 0; t < nSamples; t++)
            {
                double sum = fMag[0] * Math.Cos(fPhas[0]);
                for (int k = 1; k < n; k++)
                {
                    // The Nyquist bin of an even length has no mirror image.
                    double w = (2 * k == nSamples) ? 1 : 2;
                    sum += w * fMag[k] * Math.Cos(2 * Math.PI * k * t / nSamples + fPhas[k]);
                }
                fIR[t] = (float)(sum / nSamples);
            }
            return nSamples;
        }
    }
}
