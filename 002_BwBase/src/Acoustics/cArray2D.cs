using System;
using System.Collections;

namespace BwBase.Acoustics
{
    public class cArray2D
    {
        private float fMyTemperature;
        private float fSoundSpeed;
        private float PIdouble_fSoundSpeed;
        private float[] isoAirLoss;

        private static ArrayList boxTypeBuffer;
        private ArrayList boxBuffer;

        /// <summary>
        /// Creates a Testcase with default speed of sound
        /// </summary>
        /// <param name="fTemperature"></param>
        /// <param name="fPressure"></param>
        /// <param name="fHumidity">Wieviel % Dampfgehalt</param>
        public cArray2D(float fTemperature, float fPressure, float fHumidity)
        {
            boxBuffer = new System.Collections.ArrayList();
            fMyTemperature = fTemperature;
            fSoundSpeed = (float)(0.3314 * (1 + fMyTemperature / 546.3) * 1000);
            PIdouble_fSoundSpeed = Acoustics.PI_double / fSoundSpeed;
            isoAirLoss = Acoustics.ISOAirLossPrepare(fTemperature, fPressure, fHumidity);
        }
        public int BoxCount
        {
            get
            {
                return boxBuffer.Count;
            }
        }

        public static int AddBoxType(float[,] fpLevel, float[,] fpPhase)
        {
            if (boxTypeBuffer == null)
            {
                boxTypeBuffer = new ArrayList();
            }
            boxTypeBuffer.Add(new BwBase.Acoustics.cBoxType(fpLevel, fpPhase));

            return boxTypeBuffer.Count - 1;
        }

        internal int AddBox(int lBoxID, float[] fpOutputLevel, float fAttenuation, float x, float y, float ver)
        {
            boxBuffer.Add(new BwBase.Acoustics.cBox((BwBase.Acoustics.cBoxType)(boxTypeBuffer[lBoxID]), fpOutputLevel, fAttenuation, x, y, ver));
            return boxBuffer.Count - 1;
        }
        /// <summary>
        /// Adds Boxtype from the list at index lBoxID while the filter conditions described in fpFilterLevel and fpFilterPhase at x,y with target angle ver, FpOutputLevel gives level and phase of the signal before filter
        /// </summary>
        /// <param name="lBoxID">Index of the Boxtype in the BoxtypeList</param>
        /// <param name="fpOutputLevel">Total Level and Phase before Filter</param>
        /// <param name="fpFilterLevel">Filtergain in dB</param>
        /// <param name="fpFilterPhase">Filterphase in rad</param>
        /// <param name="x">x-Position of the Loudspeaker</param>
        /// <param name="y">y-Position of the Loudspeaker (depth if z is vertical on screen)</param>
        /// <param name="ver">Angle with respect to the x-Axis of the Loudspeaker</param>
        /// <returns></returns>
        public int AddBox(int lBoxID, float[] fpOutputLevel, float[] fpFilterLevel, float[] fpFilterPhase, float x, float y, float ver)
        {
            boxBuffer.Add(new BwBase.Acoustics.cBox((BwBase.Acoustics.cBoxType)(boxTypeBuffer[lBoxID]), fpOutputLevel, fpFilterLevel, fpFilterPhase, x, y, ver));
            return boxBuffer.Count - 1;
        }
        /// <summary>
        /// calculates the pressure at the 21 centre frequencies at point(x,y)
        /// </summary>
        /// <param name="x">x-Coordinate = Radius if the array is arranged along a circle</param>
        /// <param name="y">y-Coordinate = polar angle shifted by PI/2</param>
        /// <returns>Array containing the anwers for 21 frequencies</returns>
        public float[] CalcPressureAt(float x, float y)
        {
            csComplexd[] boxPressure;
            csComplexd[] pressureSum = new csComplexd[21];
            int lFreq;
            for (lFreq = 0; lFreq < 21; lFreq++)
                pressureSum[lFreq] = new csComplexd();
            float[] levels = new float[21];

            //Array2D-Calculation
            for (int lBoxIndex = 0; lBoxIndex < boxBuffer.Count; lBoxIndex++)
            {
                BwBase.Acoustics.cBox lMyBox = (BwBase.Acoustics.cBox)boxBuffer[lBoxIndex];

                boxPressure = lMyBox.CalcPressure(x, y, PIdouble_fSoundSpeed, isoAirLoss);

                for (lFreq = 0; lFreq < 21; lFreq++)
                {
                    pressureSum[lFreq].Add(boxPressure[lFreq]);
                }
            }


            for (lFreq = 0; lFreq < 21; lFreq++)
            {
                levels[lFreq] = 20f * (float)Math.Log10(pressureSum[lFreq].Norm());
            }
            return levels;
        }
    }
}
