/*
 * Holds a directional response table as level and phase matrices of 21 rows by 72 columns, one
 * column per 5 degrees. GetResponseAtAngle turns a radian angle into a column position. It returns
 * one level and one phase per row, blending the two neighbouring columns linearly and wrapping
 * past the last column back to column 0.
 */
using System;

namespace BwBase.Acoustics
{
    class cBoxType
    {
        float[,] faLevelMatrix;
        float[,] faPhaseMatrix;

        internal cBoxType()
        {
            faLevelMatrix = new float[21, 72];
            faPhaseMatrix = new float[21, 72];
        }

        /// <summary>
        /// The arrays are cloned so later changes by the caller do not reach this object. Lookups
        /// index up to 21 rows and 72 columns.
        /// </summary>
        internal cBoxType(float[,] fpLevel, float[,] fpPhase)
        {
            faLevelMatrix = (float[,])fpLevel.Clone();
            faPhaseMatrix = (float[,])fpPhase.Clone();
        }

        internal void SetLevelAndPhase(float[,] fpLevel, float[,] fpPhase)
        {
            faLevelMatrix = (float[,])fpLevel.Clone();
            faPhaseMatrix = (float[,])fpPhase.Clone();
        }

        // fTheta in Radiant (dorthin wird umgerechnet) --> zu Grad, fp enthält Leveldaten, fPhase enthält Phase an entsprechenden Stellen
        internal void GetResponseAtAngle(float fTheta, out float[] fpLevel, out float[] fpPhase)
        {
            fpLevel = new float[21];
            fpPhase = new float[21];

            fTheta = (float)(fTheta * 180 / Math.PI);
            fTheta = Acoustics.NormalPhaseDeg(fTheta);
            if (fTheta < 0) fTheta += 360;

            // Each column spans 5 degrees: 12.5 degrees gives 2.5, so n1 is 2, n2 is 3, and both
            // columns weigh 0.5.
            fTheta = fTheta / 5;

            int n1, n2;
            n1 = (int)Math.Floor(fTheta);
            n2 = (int)Math.Ceiling(fTheta);

            float f, t1;

            int i;

            // An exact column needs no blending. The modulo maps a value of 72 to column 0.
            if (n1 == n2)
            {
                // Ergebnis entspricht einem Grenzwert
                n1 %= 72;
                for (i = 0; i < 21; i++)
                {
                    fpLevel[i] = faLevelMatrix[i, n1];
                    fpPhase[i] = faPhaseMatrix[i, n1];
                }
                return;
            }

            float x1 = fTheta - n1;
            float x2 = 1 - x1;

            // in response Matrix lookup
            n1 %= 72;
            // For 357.5 degrees, n1 is 71 and n2 is 72, which wraps to column 0.
            n2 %= 72;


            for (i = 0; i < 21; i++)
            {
                f = faLevelMatrix[i, n1];
                t1 = faLevelMatrix[i, n2];
                fpLevel[i] = x2 * f + x1 * t1;

                f = Acoustics.NormalPhaseDeg(faPhaseMatrix[i, n1]);
                t1 = Acoustics.NormalPhaseDeg(faPhaseMatrix[i, n2]);

                // The phases are brought within 180 degrees of each other before blending. 350 and
                // 10 become -10 and 10, giving 0 at the midpoint instead of 180.
                if (f - t1 > 180) f -= 360;
                if (t1 - f > 180) t1 -= 360;
                fpPhase[i] = x2 * f + x1 * t1;
            }
        }

    }
}
