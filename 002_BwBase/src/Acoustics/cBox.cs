/*
 * Models one loudspeaker with a position (fX, fY) and a turn fVer, and turns its response into
 * complex pressures in 21 third-octave bands at a listening point. Each box shares a cBoxType that
 * supplies level and phase by angle, and adds its own output level and filter data. cArray2D calls
 * CalcPressure on every box and sums the results.
 */
using System;

namespace BwBase.Acoustics
{
    /// <summary>
    /// Summary description for cBox.
    /// </summary>
    internal class cBox
    {
        private float[] faOutputLevel;  // Ausgangspegel in dB
        private float[] faFilterLevel;  // ZG-Pegel in dB
        private float[] faFilterPhase;  // ZG-Phase in rad
        public float fX;
        public float fY;
        private bool usesPhases;
        private float fVer; //in rad

        private cBoxType myBoxType;

        /// <summary>
        /// Flat-attenuation form: every band gets filter level -fAttenuation and zero filter phase,
        /// and usesPhases stays false, so CalcPressure ignores faFilterPhase.
        /// </summary>
        internal cBox(cBoxType aBoxType, float[] fpOutputLevel, float fAttenuation, float x, float y, float ver)// Ausgangspegel in dB, Room-Attenuation
        {
            myBoxType = aBoxType;
            faOutputLevel = (float[])fpOutputLevel.Clone();
            faFilterLevel = new float[21];
            faFilterPhase = new float[21];
            for (int lCount = 0; lCount < 21; lCount++)
            {
                faFilterLevel[lCount] = -fAttenuation;
                faFilterPhase[lCount] = 0;
            }
            fX = x;
            fY = y;
            // ver is given in degrees and stored in radians; for example, 90 becomes about 1.5708.
            fVer = (float)(ver * Acoustics.PI180);
            usesPhases = false;
        }

        internal cBox(cBoxType aBoxType, float[] fpOutputLevel, float[] fpFilterLevel, float[] fpFilterPhase, float x, float y, float ver)// Ausgangspegel in dB, Room-Attenuation
        {
            myBoxType = aBoxType;
            faOutputLevel = (float[])fpOutputLevel.Clone();
            faFilterPhase = (float[])fpFilterPhase.Clone();
            faFilterLevel = (float[])fpFilterLevel.Clone();
            fX = x;
            fY = y;
            fVer = (float)(ver * Acoustics.PI180);
            usesPhases = true;
        }

        internal csComplexd[] CalcPressure(float x, float y, float PIdouble_fSoundSpeed, float[] isoAirLoss)
        {
            float[] faMyLevel, faMyPhase;

            // The offset from the box to the point, as a complex number, yields the distance and
            // direction. Subtracting fVer makes the direction relative to the box's own axis.
            csComplexd ansdist = new csComplexd(x - fX, y - fY);
            float fmydist = (float)ansdist.Norm();
            float fmyphi = (float)ansdist.Phase();
            fmyphi -= fVer;
            myBoxType.GetResponseAtAngle(fmyphi, out faMyLevel, out faMyPhase);
            float gain = 0;
            // Spherical spreading of -20·log10(distance) gives -20 dB at 10 m. Within 0.1 m the
            // gain stays 0, so the log never sees zero.
            if (fmydist > 0.1f)
            {
                gain = -20f * (float)Math.Log10(fmydist);
            }

            csComplexd[] pressures = new csComplexd[21];
            // The propagation phase per Hz is distance·2π/c. At 1 m and a c of about 343.5 m/s,
            // the 1000 Hz band turns about 18.3 rad.
            float phasePerHertz = fmydist * PIdouble_fSoundSpeed;

            for (int lFreq = 0; lFreq < 21; lFreq++)
            {
                float airLossDb, levelDb, amplitude;
                double myphi, cosphi, sinphi;
                airLossDb = -fmydist * isoAirLoss[lFreq];
                levelDb = -faMyLevel[lFreq] + faFilterLevel[lFreq] + faOutputLevel[lFreq] + gain + airLossDb;
                amplitude = (float)Math.Pow(10, 0.05 * levelDb); //Sinnlos, nur Level spielt übers Winkelinterferenzmaß als Einfluss eine Rolle
                if (usesPhases)
                {
                    myphi = (Acoustics.PI180 * (faMyPhase[lFreq] + faFilterPhase[lFreq]) - phasePerHertz * Acoustics.DThirdFrequency[lFreq]); /**Hier einfach mal Phase mit auswerten**/
                }
                else
                {
                    myphi = (Acoustics.PI180 * faMyPhase[lFreq] - phasePerHertz * Acoustics.DThirdFrequency[lFreq]);
                }
                // pressure = Amp*exp(símphi)
                cosphi = Math.Cos(myphi);
                sinphi = Math.Sqrt(1d - cosphi * cosphi);
                // sinphi starts as |sin| and is negated when floor(myphi/π) is even. C#'s
                // remainder gives -1 for odd negatives, so for every sign the imaginary part is
                // -sin(myphi) and the pressure is amplitude·e^(-i·myphi). For example, myphi = π/2
                // gives 0 - i·amplitude.
                if ((int)Math.Floor(Acoustics.PI_inv * myphi) % 2 == 0)
                {
                    sinphi = -sinphi;
                }
                pressures[lFreq] = new csComplexd(amplitude * cosphi, amplitude * sinphi);
            }
            return pressures;
        }
    }

}
